''' <summary>
''' Query browser form: a strip of buttons built from the leader-query tables either opens a second
''' strip of child buttons or selects a template, whose tables are filtered and listed in Grid1, and
''' a summary run or a double-click then fills GridShow with a pivot panel beside it. The button
''' handlers store the chosen template id and default query id in fields, and the filter refresh,
''' the summary and the double-click all read those fields, so a template button must be clicked
''' before any of them does work. A summary goes Button3 → Timer汇总用 → HS汇总 → TSshow加入透视.
''' SetBeiJingIMg crops the form background for Panel1, and Timer1, the scroll handlers and the
''' refresh menu repaint the button strip from that crop. Label1 shows Label1提示 plus a table count,
''' progress text or selection totals.
''' </summary>
Public Class frmchaxue查询
    Dim bxqidong As Boolean = False
    ''' <summary>
    ''' Supplies the button tables: top-level rows for MeButtonS1, and child rows by bianhao for
    ''' MeButtonS2.
    ''' </summary>
    Dim LingDaoLei As New baobiao.LingDao领导查询信息
    ''' <summary>
    ''' Template id of the last clicked template button. The filter refresh and HS汇总 skip their work
    ''' while it is empty, and Grid1_DoubleClick builds its pivot from it.
    ''' </summary>
    Dim bJLm录前模板bid As String
    Dim bjlmb模板名 As String
    ''' <summary>
    ''' Default query id taken from the clicked button's 默认查询 setting. Button3 is shown only when it
    ''' is non-empty, and HS汇总 looks it up under the current template.
    ''' </summary>
    Dim bjlMRCX默认查询 As String
    ''' <summary>
    ''' Used for template lookups before a summary or pivot, and for opening a sub-table into
    ''' GridShow. bMoBan, a separate instance, drives Grid1 and the permission check.
    ''' </summary>
    Dim bMbLei As New baobiao.MoBanAndZiBiao
    ''' <summary>
    ''' Declared WithEvents so that its BiLi计算比例 progress text reaches Label1 while a summary runs.
    ''' </summary>
    Private WithEvents bCXLei As New baobiao.ChaXun
    ''' <summary>
    ''' Template row for the current template. It is reloaded before each summary and each
    ''' double-click open, and TSshow加入透视 and the status text read it.
    ''' </summary>
    Dim bMobanRow As DataRow
    ''' <summary>
    ''' In this form it is used only for ExcelMode, when the current cell of GridShow changes.
    ''' </summary>
    Dim WithEvents bb As New baobiao.yonghubaobiao(Now.Year, Now.Month, Now.Day, False)
    ''' <summary>
    ''' Filter string from the last filter refresh, passed to the pivot form. Clicking another
    ''' button does not reset it, so it keeps whatever the last refresh produced.
    ''' </summary>
    Dim bJlNew约束条件for明细 As String = ""
    ''' <summary>
    ''' Records how GridShow was last filled: "汇总" for a summary run or "单表" for a single opened
    ''' table.
    ''' </summary>
    Dim bxjl数据表方式 As String = ""
    ''' <summary>
    ''' Becomes True after the splitter is first placed, so any later drag by the user is not
    ''' overwritten.
    ''' </summary>
    Dim zTiaoZhengSplitContainer1 As Boolean = False
    ''' <summary>
    ''' Base status text. Handlers append the table count or the selection totals to it, or show it
    ''' alone.
    ''' </summary>
    Dim Label1提示 As String = ""
    ''' <summary>
    ''' Computes the sum, count and average of the GridShow selection for the status line.
    ''' </summary>
    Dim bgset As New SetGrid.SetGrid
    Private bMoBan As New baobiao.MoBanAndZiBiao
    ''' <summary>
    ''' Loads the background image, schedules the first Panel1 crop and builds the top-level
    ''' buttons.
    ''' </summary>
    Private Sub frmchaxue查询_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '设置背景图片
        Try
            ' If the file is missing, only a message is shown. PictureBox1 then has no image, and
            ' SetBeiJingIMg returns early.
            Dim bbbb As New Bitmap(IO.Path.Combine(Application.StartupPath, "96.jpg"))
            PictureBox1.BackgroundImage = bbbb
        Catch ex As Exception
            MsgBox("要加载的图片不存在！请关闭本窗口。", MsgBoxStyle.Exclamation, "提示")
        End Try
        bxqidong = True
        ' Timer1 crops Panel1's background and repaints the button strip on its first tick, after
        ' Load has finished.
        Me.Timer1.Enabled = True
        '加载查询
        Me.Grid1.Column(0).Visible = False

        刷新查询ToolStripMenuItem_Click(sender, e)
        ' Grid1 only lists tables. Its hidden column 0 carries each table's id in the cell Tag,
        ' which the summary and the double-click read.
        Me.Grid1.Locked = True
    End Sub
    ''' <summary>
    ''' Raised by the filter control. It ignores the event until a template is selected, then
    ''' reloads Grid1 under the new filter string.
    ''' </summary>
    Private Sub TiaoJianGrid条件筛选1_ShuaXing(ByVal sender As baobiao.TiaoJian条件选择For分汇总, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.ShuaXing
        Dim bbbb As DataRow
        If bJLm录前模板bid <> "" Then
            '获取约束条件

            bJlNew约束条件for明细 = sender.GetTiaoJian条件串()
            '显示数据表，包括制表人制表时间等

            bMoBan.showgrid(bJLm录前模板bid, Me.Grid1, False, 0, bJlNew约束条件for明细)
            ' Row 0 of Grid1 is the header, so Rows - 1 is the table count. For example, 6 rows
            ' gives "(共5 张表)".
            Label1.Text = Label1提示 & "(共" & CStr(Grid1.Rows - 1) & " 张表)"

        End If

    End Sub

    ''' <summary>
    ''' A button with children opens MeButtonS2 beside Panel1. A leaf button binds its template to
    ''' the filter and lays out Button3, the filter and Grid1.
    ''' </summary>
    Private Sub MeButtonS1_ClickButton(ByVal sender As KongJian.MeButton, ByVal e As System.EventArgs, ByVal XMLs As TextSet.XMLfast类似) Handles MeButtonS1.ClickButton
        Dim bxtab As DataTable
        Dim bxty As Integer
        If sender.XMl说明("me", "有下级") = "是" Then


            Me.MeButtonS2.Visible = False

            bxtab = New DataTable
            bxtab = LingDaoLei.GetALLTabForBianHao(sender.XMl说明("me", "bianhao"))

            ' Places the child strip to the right of Panel1, with its Top offset by Panel1.Top so
            ' it lines up with the parent strip.
            Me.MeButtonS2.Top = Me.MeButtonS1.Top + Me.Panel1.Top
            Me.MeButtonS2.Left = Me.Panel1.Left + Me.Panel1.Width

            Me.Label1.Text = "点击下级按钮，以进行查询。"

            SXbuttons(Me.MeButtonS2, bxtab)
            If MeButtonS2.Nodes.Count > 0 Then
                Me.MeButtonS2.Width = Me.MeButtonS2.Nodes(0).Width + 20
                ' Height estimate. For example, with 5 nodes 30 high and Top 40: 30*5 + 40 + 30 +
                ' 40 = 260.
                bxty = Me.MeButtonS2.Nodes(0).Height * Me.MeButtonS2.Nodes.Count + Me.MeButtonS2.Top + Me.MeButtonS2.Nodes(Me.MeButtonS2.Nodes.Count - 1).Height + 40

                ' The height is clamped so the strip never runs past the bottom of the client
                ' area.
                If bxty < Me.ClientSize.Height - Me.MeButtonS2.Top Then
                    Me.MeButtonS2.Height = bxty
                Else
                    Me.MeButtonS2.Height = Me.ClientSize.Height - Me.MeButtonS2.Top
                End If

                Me.TiaoJianGrid条件筛选1.Visible = False
                Me.Grid1.Visible = False
            End If
            Me.Button3.Visible = False
            ' Gives the strip the full form background and its own Top, so that it repaints over
            ' the matching area.
            MeButtonS2.sxRefresh(CType(Me.PictureBox1.BackgroundImage, Bitmap), Me.MeButtonS2.Top)
            Me.MeButtonS2.Visible = True
        Else

            ' Leaf button: the 模板表 setting holds the template id. If it is empty, nothing happens.
            Dim bs模板bid As String = sender.XMl说明("me", "模板表")

            If bs模板bid <> "" Then

                Dim XMLs0 As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
                '获取配置
                Dim bbb As DataRow
                bbb = bMoBan.GetMoBanRow(bs模板bid, "")
                If bbb IsNot Nothing Then
                    bJLm录前模板bid = bs模板bid
                    Me.TiaoJianGrid条件筛选1.BandDing(bbb)
                    bjlmb模板名 = bbb("name").ToString
                    Label1提示 = "当前内容：" & sender.Text & " 模板表名:" & bjlmb模板名
                    ' A template row with an empty name counts as no template. The filter, the
                    ' grid and Button3 are hidden and the layout is skipped.
                    If bjlmb模板名 = "" Then
                        Me.TiaoJianGrid条件筛选1.Visible = False
                        Label1.Text = ""
                        Grid1.Visible = False

                        Button3.Visible = False
                        Exit Sub
                    End If
                    bjlMRCX默认查询 = sender.XMl说明("me", "默认查询")

                    Me.MeButtonS2.Visible = False
                    If bjlMRCX默认查询 <> "" Then
                        Me.Button3.Visible = True
                    Else
                        Me.Button3.Visible = False
                    End If
                    ' Button3 sits 10 px right of Panel1. The filter starts 2 px after Button3
                    ' when Button3 is shown, otherwise at the same left, and Grid1 always starts
                    ' at Button3.Left.
                    Me.Button3.Left = Me.Panel1.Left + Me.Panel1.Width + 10
                    If Button3.Visible Then

                        Me.TiaoJianGrid条件筛选1.Left = Button3.Left + Button3.Width + 2
                    Else
                        Me.TiaoJianGrid条件筛选1.Left = Button3.Left
                    End If
                    Me.Grid1.Left = Button3.Left

                    Me.TiaoJianGrid条件筛选1.Visible = True
                    Me.Grid1.Width = Me.ClientSize.Width - Me.Grid1.Left - 6
                    Me.Grid1.Top = Me.TiaoJianGrid条件筛选1.Top + TiaoJianGrid条件筛选1.Height + 1

                    ' Grid1 fills the space between the bottom of the filter and the status label,
                    ' with a 6 px margin.
                    Me.Grid1.Height = Me.ClientSize.Height - Me.TiaoJianGrid条件筛选1.Top - Me.TiaoJianGrid条件筛选1.Height - 6 - Me.Label1.Height

                    Me.Grid1.Visible = True
                Else
                    MsgBox("没有找到要操作的模板!", MsgBoxStyle.Exclamation, "提示")

                End If
            End If

        End If

    End Sub

    Private Sub MeButtonS1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeButtonS1.Load

    End Sub

    Private Sub MeButton1_Click1(ByVal sender As KongJian.MeButton, ByVal e As System.EventArgs, ByVal XMLs As TextSet.XMLfast类似)

    End Sub

    ''' <summary>
    ''' Stretches the background box over the whole client area, then lays out Panel1, the split
    ''' container, the status row and Grid1 from the new size.
    ''' </summary>
    Private Sub frmchaxue查询_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.PictureBox1.Left = 0
        Me.PictureBox1.Top = 0
        Me.PictureBox1.Size = Me.ClientSize
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        ' The counter is reset before Panel1's height changes. The Panel1_Resize this causes then
        ' enables Timer1 exactly once for this form resize.
        bHuiZhiforPanel1 = 0
        Me.Panel1.Height = Me.ClientSize.Height - 31

        Me.SplitContainer1.Location = New System.Drawing.Point(0, 30)
        Me.SplitContainer1.Width = Me.ClientSize.Width
        ' The split container takes the area below the 30 px top band and above the status label.
        Me.SplitContainer1.Height = Me.ClientSize.Height - 30 - Me.Label1.Height

        Me.Label1.Top = Me.ClientSize.Height - Me.Label1.Height
        Me.Label1.Left = 0
        Me.Label1.Width = Me.ClientSize.Width

        Me.LinkLabel1.Top = Me.Label1.Top
        ' Both links are right-aligned in the status row, LinkLabel2 10 px left of LinkLabel1.
        Me.LinkLabel1.Left = Me.Label1.Width - Me.LinkLabel1.Width - 10
        Me.LinkLabel2.Top = Me.LinkLabel1.Top
        Me.LinkLabel2.Left = Me.LinkLabel1.Left - Me.LinkLabel2.Width - 10


        Me.Grid1.Width = Me.ClientSize.Width - Me.Grid1.Left - 6
        Me.Grid1.Top = Me.TiaoJianGrid条件筛选1.Top + Me.TiaoJianGrid条件筛选1.Height + 1

        Me.Grid1.Height = Me.ClientSize.Height - Me.TiaoJianGrid条件筛选1.Top - Me.TiaoJianGrid条件筛选1.Height - 6 - Me.Label1.Height

    End Sub
    ''' <summary>
    ''' Builds a bitmap the size of Panel1 from the part of the form background that lies under
    ''' Panel1, and sets it on both Panel1 and PictureBox2.
    ''' </summary>
    Private Sub SetBeiJingIMg()
        ' A Bitmap with a zero width or height throws, and without a loaded background there is
        ' nothing to crop.
        If Me.Panel1.Height <= 0 Or Me.Panel1.Width <= 0 Then Exit Sub
        If PictureBox1.BackgroundImage Is Nothing Then Exit Sub
        Me.PictureBox2.Left = 0
        Me.PictureBox2.Top = 0
        Me.PictureBox2.Height = Me.Panel1.ClientSize.Height
        Me.PictureBox2.Width = Me.Panel1.ClientSize.Width
        ' 实例化Bitmap类，定义图片的宽和高
        Dim bt As New Bitmap(Me.Panel1.Width, Me.Panel1.Height)
        Dim oldBt1 As Image = Me.Panel1.BackgroundImage
        Dim oldBt2 As Image = Me.PictureBox2.BackgroundImage

        Dim newGraph As Graphics = Graphics.FromImage(bt)

        ' Copies the source rectangle at Panel1's position in the background image to (0,0) of the
        ' new bitmap, so the panel shows the same picture as the form behind it.
        newGraph.DrawImage(PictureBox1.BackgroundImage, 0, 0, New Rectangle(Me.Panel1.Left, Me.Panel1.Top, Me.Panel1.Width, Me.Panel1.Height), GraphicsUnit.Pixel)
        newGraph.Dispose()

        ' Both controls share one bitmap, so on the next call oldBt1 and oldBt2 are the same
        ' object.
        Me.PictureBox2.BackgroundImage = bt
        Me.Panel1.BackgroundImage = bt
        If oldBt1 IsNot Nothing Then oldBt1.Dispose()
        ' The identity check disposes the shared bitmap only once.
        If oldBt2 IsNot Nothing AndAlso oldBt2 IsNot oldBt1 Then oldBt2.Dispose()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TiaoJianGrid条件筛选1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.Load

    End Sub
    Dim BHuiZhi As Boolean = False
    ''' <summary>
    ''' Counts Panel1 resizes since the last form resize. Only the first one starts Timer1.
    ''' </summary>
    Dim bHuiZhiforPanel1 As Integer = 0
    Dim bxjlstr As Integer
    ''' <summary>
    ''' Kept after its controls have been moved into Panel2, so that GridShow_RowColChange can still
    ''' call ShowGe显示.
    ''' </summary>
    Dim bForm透视查询 As baobiao.Form透视查询
    ''' <summary>
    ''' This field and the two below reference controls taken over from the pivot form, so the
    ''' Panel2 paint handler can lay them out.
    ''' </summary>
    Dim btslabel2 As Label
    Dim btstextbox1 As TextBox
    Dim TsGrid As FlexCell.Grid
    ''' <summary>
    ''' Scrolling changes which part of the panel is visible, so the crop is redone at once and the
    ''' strip repaints.
    ''' </summary>
    Private Sub Panel1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseWheel
        SetBeiJingIMg()

        Me.MeButtonS1.sxRefresh(CType(Me.Panel1.BackgroundImage, Bitmap), 0)
    End Sub



    ''' <summary>
    ''' Later resizes in the same batch only increment the counter. Timer1 turns itself off after
    ''' one tick.
    ''' </summary>
    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        If bHuiZhiforPanel1 = 0 Then
            Me.Timer1.Enabled = True
        End If

        bHuiZhiforPanel1 += 1
    End Sub

    Private Sub Panel1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Panel1.Scroll
        SetBeiJingIMg()

        Me.MeButtonS1.sxRefresh(CType(Me.Panel1.BackgroundImage, Bitmap), 0)
    End Sub
    ''' <summary>
    ''' Maps the query's lei text to a summary method. Any text other than "汇总" or "追加" falls
    ''' through, and the function returns the enum's default value of zero.
    ''' </summary>
    Private Function GetFanLei(ByVal T As String) As baobiao.ChaXun.fangfa汇总

        If T = "汇总" Then
            Return baobiao.ChaXun.fangfa汇总.jh汇总汇总
        ElseIf T = "追加" Then
            Return baobiao.ChaXun.fangfa汇总.zj追加汇总
        End If

    End Function
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.Grid1.Rows > 60 Then
            ' Rows includes the header row, so the warning starts at 61 rows, which is 60 tables.
            If MsgBox("要汇总的内容太多(" & Str(Val(Me.Grid1.Rows - 1)) & "张表),系统可能无法完成计算，如要强行计算，本系统可能会出错退出。是否强行计算？", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Information, MsgBoxStyle), "数据较多提示") = MsgBoxResult.No Then Exit Sub
            Me.Label1.Text = "正在强行计算，也许会出错或等待比较长的时间。共" & CStr(Grid1.Rows - 1) & " 张表"
        Else
            Me.Label1.Text = "正在进行汇总" & CStr(Grid1.Rows - 1) & " 张表"

        End If

        bxjl数据表方式 = "汇总"

        Me.UseWaitCursor = True
        ' The summary itself runs on Timer汇总用's tick, not inside the click handler, after the
        ' status text and wait cursor have been set.
        Me.Timer汇总用.Enabled = True

    End Sub
    ''' <summary>
    ''' Runs the default query over every table listed in Grid1 and fills GridShow. It returns False
    ''' when nothing can be summarized.
    ''' </summary>
    Public Function HS汇总() As Boolean
        Dim bbbb As DataRow
        Dim bxstr As String
        ' A single row is only the header, which means no tables to summarize.
        If Me.Grid1.Rows = 1 Then
            HS汇总 = False
            Label1.Text = "无内容"
            Me.UseWaitCursor = False
            Exit Function
        End If

        HS汇总 = True
        If Me.bjlMRCX默认查询 = "" Then
            MsgBox("没有默认查询", MsgBoxStyle.Information, "提示")
            HS汇总 = False
            Label1.Text = "未指定查询,请先在查询设置中进行设置"
            Exit Function
        End If


        '******计算汇总结果*********
        If bJLm录前模板bid <> "" And bjlMRCX默认查询 <> "" Then

            ' Brings the result area over Grid1 before GridShow is filled.
            Me.SplitContainer1.BringToFront()


            ' Binds the query object to the current template first, because the query id is looked
            ' up through bty for that template.
            bCXLei.oneBangDingForMoBanBid(bJLm录前模板bid)
            bbbb = bCXLei.bty.GetRowForBid(bjlMRCX默认查询)

            If bbbb Is Nothing Then
                MsgBox("查询不存在！", MsgBoxStyle.Information, "提示")
                HS汇总 = False
            Else
                '获取模板
                Me.bMobanRow = bMbLei.GetMoBanRow(bJLm录前模板bid, "")

                '重新汇总，并把内容到gridshow()
                GridShow.Rows = 1
                '用户是否选择了内容
                bxstr = ""
                ' Joins the column-0 Tags of all listed rows. For example, tags A, B and C give
                ' "A,B,C".
                If Grid1.Rows > 1 Then
                    bxstr = ""
                    For i As Integer = 1 To Grid1.Rows - 1
                        If bxstr = "" Then
                            bxstr = Grid1.Cell(i, 0).Tag
                        Else
                            bxstr = bxstr & "," & Grid1.Cell(i, 0).Tag

                        End If
                    Next
                End If

                If bxstr = "" Then
                    HS汇总 = False
                    MsgBox("没有内容！")
                    Exit Function
                End If
                ' Passes the query row's settings. Val turns gudingrow into a number, for example
                ' "3" gives 3 and non-numeric text gives 0, and Xiaoji and HeTonglei count as True
                ' whenever they are non-zero.
                bCXLei.GetHuiZongTab汇总(bjlMRCX默认查询, bJLm录前模板bid, bbbb("fanwei").ToString, Me.GetFanLei(bbbb("lei").ToString), GridShow, Val(bbbb("gudingrow").ToString), bbbb("xiaojifanwei").ToString, baobiao.ChaXun.chaxue方法.z子表选择, Val(bbbb("Xiaoji").ToString) <> 0, Val(bbbb("HeTonglei").ToString) <> 0, bbbb("morenxuanxiang").ToString, True, bbbb("KongHangFanWei").ToString, bxstr)
                ' The result view opens only if the summary produced data rows. HS汇总 still returns
                ' True when it did not.
                If GridShow.Rows > 1 Then
                    Label1.Text = "查询方法：" & bbbb("lei").ToString
                    Label1提示 = "查询方法：" & bbbb("lei").ToString & " 　表名：" & bMobanRow("name").ToString & "　"
                    Me.SplitContainer1.Visible = True
                    If Not zTiaoZhengSplitContainer1 Then
                        ' Leaves about 280 px on the right for the pivot panel. This happens only
                        ' the first time.
                        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width - 280
                        zTiaoZhengSplitContainer1 = True
                    End If
                    Me.LinkLabel2.Visible = True
                End If
            End If
        End If
    End Function
    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' One-shot tick. After SetBeiJingIMg, PictureBox2 holds the same bitmap as Panel1.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SetBeiJingIMg()
        Me.MeButtonS1.sxRefresh(CType(Me.PictureBox2.BackgroundImage, Bitmap), 0)
        Me.Timer1.Enabled = False
    End Sub

    Private Sub 设置我的查询ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置我的查询ToolStripMenuItem.Click
        Dim bxfrm As New baobiao.Form领导查询设置
        bxfrm.ShowDialog()

    End Sub
    Private Sub Juchu择选基础2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the top-level strip from LingDaoLei. The strip is hidden while it is refilled, and
    ''' the background is cropped again before the strip repaints.
    ''' </summary>
    Private Sub 刷新查询ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新查询ToolStripMenuItem.Click

        Me.MeButtonS1.Visible = False
        Dim bxtab As New DataTable
        bxtab = LingDaoLei.GetALLTab上级()
        SXbuttons(Me.MeButtonS1, bxtab)
        SetBeiJingIMg()
        Me.MeButtonS1.sxRefresh(CType(Me.Panel1.BackgroundImage, Bitmap), 0)
        Me.MeButtonS1.Visible = True
    End Sub
    Private Sub SXbuttons(ByVal BBSS As KongJian.meButtonS, ByVal bxtab As DataTable)
        Dim XMLs0 As TextSet.XMLfast类似
        ' A Nothing table leaves the strip untouched, while an empty table clears it.
        If bxtab Is Nothing = False Then
            BBSS.clear()
            If bxtab.Rows.Count > 0 Then
                For i As Integer = 0 To bxtab.Rows.Count - 1
                    XMLs0 = New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
                    '获取配置
                    XMLs0.SetOrGet属性("me", "bianhao", True) = bxtab.Rows(i)("bianhao").ToString

                    XMLs0.SetOrGet属性("me", "模板表", True) = bxtab.Rows(i)("Beizhu").ToString

                    XMLs0.SetOrGet属性("me", "默认查询", True) = bxtab.Rows(i)("Guanlian1").ToString
                    ' Only the exact text "1" in MoJi marks a button as having children. For every
                    ' other value, clicking opens a template.
                    If bxtab.Rows(i)("MoJi").ToString = "1" Then
                        XMLs0.SetOrGet属性("me", "有下级", True) = "是"
                    End If

                    ' Each node carries its settings as XML text, which the click handlers read
                    ' back with XMl说明.
                    BBSS.Nodes.add(bxtab.Rows(i)("Name").ToString, bxtab.Rows(i)("text").ToString, XMLs0.GText)

                Next
            End If


        End If
    End Sub
    ''' <summary>
    ''' Same template handling as the leaf branch of MeButtonS1, except that Button3 is placed right
    ''' of MeButtonS2 and the child strip stays visible.
    ''' </summary>
    Private Sub MeButtonS2_ClickButton(ByVal sender As KongJian.MeButton, ByVal e As System.EventArgs, ByVal XMLs As TextSet.XMLfast类似) Handles MeButtonS2.ClickButton
        Dim bs模板bid As String = sender.XMl说明("me", "模板表")
        ' The "无内容" text is only shown. The handler then ends, because the block below also needs
        ' a non-empty id.
        If bs模板bid = "" Then
            Label1.Text = "无内容"
        End If

        If bs模板bid <> "" Then

            Dim XMLs0 As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            '获取配置
            Dim bbb As DataRow
            bbb = bMoBan.GetMoBanRow(bs模板bid, "")
            If bbb IsNot Nothing Then


                bJLm录前模板bid = bs模板bid
                Me.TiaoJianGrid条件筛选1.BandDing(bbb)
                bjlmb模板名 = bbb("name").ToString
                Label1提示 = "当前内容：" & sender.Text & " 模板表名:" & bjlmb模板名
                If bjlmb模板名 = "" Then
                    Me.TiaoJianGrid条件筛选1.Visible = False
                    Label1.Text = ""
                    Grid1.Visible = False

                    Button3.Visible = False
                    Exit Sub
                End If
                bjlMRCX默认查询 = sender.XMl说明("me", "默认查询")

                If bjlMRCX默认查询 <> "" Then
                    Me.Button3.Visible = True
                Else
                    Me.Button3.Visible = False
                End If
                Me.Button3.Left = Me.MeButtonS2.Left + Me.MeButtonS2.Width + 10
                If Button3.Visible Then

                    Me.TiaoJianGrid条件筛选1.Left = Button3.Left + Button3.Width + 2
                Else
                    Me.TiaoJianGrid条件筛选1.Left = Button3.Left
                End If
                Me.Grid1.Left = Button3.Left
                Me.Grid1.Top = Me.TiaoJianGrid条件筛选1.Top + TiaoJianGrid条件筛选1.Height + 1

                Me.Grid1.Height = Me.ClientSize.Height - Me.TiaoJianGrid条件筛选1.Top - Me.TiaoJianGrid条件筛选1.Height - 6 - Me.Label1.Height
                Me.Grid1.Width = Me.ClientSize.Width - Me.Grid1.Left - 6
                ' Brings Grid1 in front so that it is not hidden behind the child strip or the
                ' split container.
                Me.Grid1.BringToFront()
                Me.Grid1.Visible = True
                Me.TiaoJianGrid条件筛选1.Visible = True
            Else
                MsgBox("没有找到要操作的模板!", MsgBoxStyle.Exclamation, "提示")
            End If
        End If
    End Sub
    Private Sub MeButtonS2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeButtonS2.Load

    End Sub

    Private Sub Xuanze择选组s1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

        ' Acts only while Button1 is hidden, that is, while no result view is open. It then
        ' returns the form to the bare button strip.
        If Button1.Visible = False Then
            Label1.Text = ""
            Me.TiaoJianGrid条件筛选1.Visible = False

            Me.Grid1.Visible = False
            Me.MeButtonS2.Visible = False
            Me.Button3.Visible = False
            Me.Button1.Visible = False
            Me.SplitContainer1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Progress text from the query object during GetHuiZongTab汇总 replaces the status line.
    ''' </summary>
    Private Sub bCXLei_BiLi计算比例(ByVal blshu As String) Handles bCXLei.BiLi计算比例
        Me.Label1.Text = blshu

    End Sub

    ''' <summary>
    ''' Lays out the controls taken from the pivot form. The grid starts 50 px down and leaves 25 px
    ''' below, for example a 400 px panel gives a grid height of 325, label top 379 and text box top
    ''' 378.
    ''' </summary>
    Private Sub SplitContainer1_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint
        If SplitContainer1.Visible Then
            If TsGrid Is Nothing = False Then
                If TsGrid.Visible Then

                    Me.TsGrid.Height = Me.SplitContainer1.Panel2.ClientSize.Height - 50 - 25
                    Me.TsGrid.Top = 50
                    Me.TsGrid.Width = Me.SplitContainer1.Panel2.ClientSize.Width
                End If
                If btslabel2 Is Nothing = False Then

                    btslabel2.Top = Me.TsGrid.Top + Me.TsGrid.Height + 4
                End If
                If btstextbox1 Is Nothing = False Then
                    btstextbox1.Top = btslabel2.Top - 1

                End If
            End If


        End If
    End Sub
    Private Sub SplitContainer1_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint
        ' GridShow always fills the left pane of the split container.
        Me.GridShow.Location = New System.Drawing.Point(0, 0)


        Me.GridShow.Size = Me.SplitContainer1.Panel1.ClientSize

    End Sub
    ''' <summary>
    ''' Closes the result view. Grid1 and the filter stay as they were, so another table or summary
    ''' can be chosen.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SplitContainer1.Visible = False
        Button1.Visible = False
        LinkLabel2.Visible = False
        If Me.TiaoJianGrid条件筛选1.Left = Button3.Left Then

        End If


        Me.Label1.Text = "请选择要查询的表"
    End Sub
    Private Sub Timer汇总用_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer汇总用.Tick
        ' Disabled first, so each Button3 click runs HS汇总 only once.
        Timer汇总用.Enabled = False
        If HS汇总() Then

            Me.GridShow.BackColorBkg = Color.White
            Me.Label1.BringToFront()
            Me.LinkLabel1.BringToFront()
            Me.LinkLabel2.BringToFront()


            Me.Button1.Visible = True

            TSshow加入透视(sender, e)
            Me.Label1.Text = Me.Label1提示
            Me.GridShow.Locked = True
        Else
            ' On failure, Button3 is shown again so the user can retry, and the result view's
            ' close button stays hidden.
            Me.Button3.Visible = True
            Me.Button1.Visible = False
        End If
        Me.UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' Rebuilds Panel2: disposes the previous pivot controls, lets a hidden pivot form fill its own
    ''' controls, then moves those controls into Panel2.
    ''' </summary>
    Private Sub TSshow加入透视(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Disposing a control removes it from its parent's collection, so index 0 always points at
        ' the next one.
        While Me.SplitContainer1.Panel2.Controls.Count > 0
            Me.SplitContainer1.Panel2.Controls(0).Dispose()
        End While
        TsGrid = Nothing
        btslabel2 = Nothing
        btstextbox1 = Nothing
        Me.SplitContainer1.Panel2.Controls.Clear()
        bForm透视查询 = New baobiao.Form透视查询(bMobanRow, "a1", bJlNew约束条件for明细)
        bForm透视查询.Visible = False
        ' Show raises the form's Load event. Setting Visible to False again keeps the form off
        ' screen.
        bForm透视查询.Show()

        bForm透视查询.Visible = False

        ' Runs the pivot form's own Button1_Click, so its controls are filled before they are
        ' moved.
        bForm透视查询.Button1_Click(sender, e)

        '将TsView中的两个控件移到汇总中
        Dim bxnum As Integer = bForm透视查询.Controls.Count - 1
        ' Adding a control to Panel2 removes it from the pivot form's collection, so the loop ends
        ' once every control has been moved.
        While bForm透视查询.Controls.Count > 0

            ' Keeps references to the grid, the label and the text box for the Panel2 layout, and
            ' hides the scroll bar and Label3.
            If bForm透视查询.Controls(0).Name = "Grid1" Then
                TsGrid = bForm透视查询.Controls(0)
            End If
            If bForm透视查询.Controls(0).Name = "Label2" Then
                btslabel2 = bForm透视查询.Controls(0)
            End If
            If bForm透视查询.Controls(0).Name = "TextBox1" Then
                btstextbox1 = bForm透视查询.Controls(0)
            End If
            If bForm透视查询.Controls(0).Name = "HScrollBar1" Then
                bForm透视查询.Controls(0).Visible = False
            End If
            If bForm透视查询.Controls(0).Name = "Label3" Then
                bForm透视查询.Controls(0).Visible = False
            End If
            Me.SplitContainer1.Panel2.Controls.Add(bForm透视查询.Controls(0))
        End While
        ' The form is closed only after it has been emptied. The moved controls now belong to
        ' Panel2.
        bForm透视查询.Close()

        If TsGrid Is Nothing = False Then
            TsGrid.BackColorBkg = Color.White
        End If

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Keeps one report window as an MDI sibling. After it is closed, Created is False and a
        ' new one is made.
        If bxfrm我的报表 Is Nothing Then
            bxfrm我的报表 = New baobiao.frm我的报表
            bxfrm我的报表.MdiParent = Me.MdiParent
            bxfrm我的报表.Show()
        Else
            If bxfrm我的报表.Created Then
                bxfrm我的报表.WindowState = FormWindowState.Normal
                bxfrm我的报表.Activate()
            Else
                bxfrm我的报表 = New baobiao.frm我的报表
                bxfrm我的报表.MdiParent = Me.MdiParent
                bxfrm我的报表.Show()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the table of the selected row into GridShow after checking that its template still
    ''' exists and that the user may view it, then builds the pivot panel.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        '从显示表中打开fanwei

        Dim bs显示表bid As String
        Dim bzbrow, bmbrow As DataRow
        Dim bxsjdakit As String
        Dim bxs保存where As String
        ' Row 0 is the header, so only data rows react.
        If Grid1.Selection.FirstRow > 0 Then
            bs显示表bid = ""
            bxs保存where = ""

            ' The hidden column-0 Tag is the sub-table id, and its row supplies the template id
            ' and the saved open condition.
            bzbrow = bMoBan.Getzibiaorow(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
            If bzbrow Is Nothing = False Then
                bs显示表bid = bzbrow("mobanbid").ToString
                bxs保存where = bzbrow("savewhere").ToString
                bmbrow = bMoBan.GetMoBanRow(bzbrow("mobanbid").ToString, "")
                If bmbrow Is Nothing = False Then
                    ' The template's quanxian text is loaded into bxt before qx查看表 checks it.
                    bMoBan.bxt.GText = bmbrow("quanxian").ToString
                    If bMoBan.qx查看表(bmbrow) = False Then
                        MsgBox("你没有查看该表的权力", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If
                Else
                    MsgBox("表的模板已不存在", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            Else
                MsgBox("表已不存在", MsgBoxStyle.Information, "提示")
            End If
            ' This check also stops the open when the sub-table row was not found, after the first
            ' message has been shown.
            If bs显示表bid = "" Then
                MsgBox("表不存在，可能已被管理员删除，请重新打开！")
                Exit Sub
            End If
            If bxs保存where = "" Then
                MsgBox("无效的子表打开条件", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            ' Returns an error message, or an empty string on success.
            bxsjdakit = bMbLei.Opensj显示数据打开(bs显示表bid, bxs保存where, Me.GridShow)
            Me.GridShow.BackColorBkg = Color.White
            If bxsjdakit <> "" Then
                MsgBox(bxsjdakit, MsgBoxStyle.Information, "提示")
            Else
                bxjl数据表方式 = "单表"

                Me.SplitContainer1.BringToFront()
                Me.SplitContainer1.Visible = True
                If Not zTiaoZhengSplitContainer1 Then
                    Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width - 280
                    zTiaoZhengSplitContainer1 = True
                End If
                Me.GridShow.Refresh()
                Me.GridShow.AutoRedraw = True
                Me.Button1.Visible = True
                '建立透视
                Me.bMobanRow = bMbLei.GetMoBanRow(bJLm录前模板bid, "")

                ' The pivot uses the template row of the currently selected template id, which was
                ' reloaded just above.
                TSshow加入透视(Sender, e)


                '显示标题


                Me.Label1.BringToFront()
                Me.LinkLabel1.BringToFront()
                Me.LinkLabel2.BringToFront()


                Me.LinkLabel2.Visible = True
                ' The status shows the template name together with the sub-table's status and its
                ' last editor.
                Me.Label1提示 = "表名：" & bMobanRow("name").ToString & "　,状态：" & bzbrow("ZhuangTai").ToString & " ,最后制表人：" & bzbrow("XiuGairenName").ToString
                Me.Label1.Text = Me.Label1提示
                Me.GridShow.Locked = True
            End If

        End If

    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Timer1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Disposed

    End Sub

    Private Sub GridShow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridShow.Load

    End Sub

    Private Sub GridShow_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles GridShow.RowColChange
        If bForm透视查询 Is Nothing = False Then
            ' Tells the pivot form the current GridShow cell, as the text from bb.ExcelMode for
            ' the column followed by the row number.
            Me.bForm透视查询.ShowGe显示(bb.ExcelMode(e.Col) & Trim(e.Row.ToString))
        End If
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Exports GridShow under the current template name.
        Me.GridShow.ExportToExcel("", bjlmb模板名, False, False)
    End Sub
    Private Sub GridShow_SelChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.SelChangeEventArgs) Handles GridShow.SelChange
        ' Adds the sum, count and average of the current selection to the base status text.
        Me.Label1.Text = Me.Label1提示 & "  " & bgset.GetSel合计或计数(Me.GridShow, SetGrid.SetGrid.fh计算返回.all合计计数平均)

    End Sub

    ''' <summary>
    ''' Clicking the background does the same reset as clicking Label1.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Label1_Click(sender, e)
    End Sub
End Class
