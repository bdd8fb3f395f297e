' Provides the main control panel inside an MDI parent. The left pane works as an accordion: three
' stacked buttons each reveal one of TreeView1, TreeView2 or ListView1, and the click handlers
' double as layout routines. The right pane holds a tab control, a message grid and a panel that
' slides in from the right on a timer. Double-clicking a tree node takes a function code from the
' node's Tag, and Show功能 turns that code into a dialog, or into a single reusable MDI window for
' the two report views. Load must run first, because it creates gllei and bIpJianShi, which Show功能
' and FormClosing rely on.
Imports gl.gl
Imports baobiao
Imports shebei

Public Class KongZhi
    Dim bxpic As New fuzhudll.Frm图片
    ''' <summary>
    ''' Created in Load. Callers refresh it with GetG_SheZhi得到设置 before they read gShezhi公设置, so
    ''' permission and subject checks see the current settings.
    ''' </summary>
    Private gllei As gl.gl
    ''' <summary>
    ''' Cached report window for code "0502". It stays Nothing until first use, and Show功能 replaces
    ''' it once the old window is no longer Created.
    ''' </summary>
    Dim bxfrm打开报表 As baobiao.Form1
    Dim bqidong As Boolean = False
    ''' <summary>
    ''' Stays False until the first timer tick, which uses it to place Panel3 just beyond Panel2's
    ''' right edge before the slide begins.
    ''' </summary>
    Public bShow欢迎 As Boolean = False
    Public bShow欢迎end As Boolean = False
    ''' <summary>
    ''' Created at the end of Load. FormClosing uses it to write the session-end record and remove
    ''' this machine's IP entry.
    ''' </summary>
    Dim bIpJianShi As JiBenXinXi.IPJianKong监控
    Dim bxjia As Integer
    ''' <summary>
    ''' On Error Resume Next lets each remaining step run even if an earlier one fails. When Parent
    ''' is Nothing, the close goes ahead with no prompt and no logging.
    ''' </summary>
    Private Sub KongZhi_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '询问是否申请退出
        On Error Resume Next
        If Me.Parent IsNot Nothing Then

            Dim bxret As Integer = MsgBox("真的要退出吗？", MsgBoxStyle.Information + vbYesNo, "退出提示")
            If bxret = vbYes Then
                Dim ii As Integer

                ' Runs backwards so that closing child ii does not shift the lower indices still
                ' to be visited. The window titled "主窗口" is kept open.
                For ii = Me.MdiParent.MdiChildren.Length - 1 To 0 Step -1
                    If Me.MdiParent.MdiChildren(ii).Text <> "主窗口" Then Me.MdiParent.MdiChildren(ii).Close()
                Next ii
                ' b_Close is not set in this class. When it is False, the whole process ends.
                ' Otherwise this close is cancelled and the form stays open.
                If Not b_Close Then
                    '确定退出
                    Me.MdiParent.Visible = False
                    Me.Visible = False
                    System.Windows.Forms.Application.DoEvents()

                    '记录下线日志
                    ' The copy made in Load predates the login; read the settings the login saved.
                    gllei.GetG_SheZhi得到设置()
                    ' Writes the session-end history row. It uses the local IP, G_MeTime formatted
                    ' to the second, and version, account set, user and subject fields from the
                    ' refreshed settings.
                    bIpJianShi.RLiShiend历史写结束(gllei.GetIP(), G_MeTime.ToString("yyyy-MM-dd HH:mm:ss"), gllei.gShezhi公设置.G_BanBen, gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_zhangTaoName, gllei.gShezhi公设置.G_yonghu, "", gllei.gShezhi公设置.G_YongHuName, gllei.gShezhi公设置.G_ZhuTi, gllei.gShezhi公设置.G_ZhuTiName, gllei.GetIPName(), "应用了新的用户名", "")
                    ' Removes this machine's IP entry. The End that follows terminates the process
                    ' at once, so no further close events run.
                    bIpJianShi.DelMeIP删除自己(gllei.GetIP)
                    End
                Else
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters. Settings are loaded first, the shared connection is handed to the report
    ''' library, and the layout is computed. Then the grid is reduced to its header and TreeView2
    ''' becomes the default section.
    ''' </summary>
    Private Sub KongZhi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gllei = New gl.gl(True)
        Me.SplitContainer1.Top = 0
        Me.SplitContainer1.Left = 0
        Me.Panel1.Location = New Size(0, 0)
        Dim bxzhi As New baobiao.fuzhi
        bxzhi.Fuzhi赋值(gl.Module1.Conn)
        KongZhi_Resize(sender, e)
        '对消息进行处理
        xiaoxigrid.Column(0).Visible = False
        xiaoxigrid.Row(0).Visible = False
        ' Leaves only row 0. Messages appear once show我的消息显示 fills the grid.
        xiaoxigrid.Rows = 1
        Button2_Click(sender, e)

        bIpJianShi = New JiBenXinXi.IPJianKong监控()
    End Sub

    Private Sub KongZhi_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.RegionChanged

    End Sub

    ''' <summary>
    ''' Hides TabControl1 while everything is repositioned from SplitContainer1's two panels, then
    ''' shows it again.
    ''' </summary>
    Private Sub KongZhi_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '窗体大小变化处理函数
        TabControl1.Visible = False
        Me.SplitContainer1.Size = Me.ClientSize
        Me.Panel1.Width = SplitContainer1.Panel1.Width
        Me.Panel1.Height = SplitContainer1.Panel1.Height
        Me.Panel2.Width = SplitContainer1.Panel2.Width
        Me.Panel2.Height = SplitContainer1.Panel2.Height
        Panel2.Top = 0
        Me.Panel3.Height = Me.Panel2.Height
        Me.Panel3.Top = 0
        ' Panel3 is docked to the right edge only while the slide timer is idle. This keeps a
        ' resize during the animation from making it jump.
        If Tiem特效.Enabled = False Then Me.Panel3.Left = Me.Panel2.Width - Me.Panel3.Width
        TabControl1.Width = Me.Panel2.Width - Me.Panel3.Width
        TabControl1.Left = 0
        TabControl1.Top = 0
        ' Assigning the Double result to an Integer property rounds it. The tab control takes the
        ' top half of Panel2.
        TabControl1.Height = Me.Panel2.Height / 2
        Me.Button1.Width = Me.Panel1.Width
        Me.Button2.Width = Me.Panel1.Width
        Me.Button3.Width = Me.Panel1.Width
        Me.TreeView1.Width = Me.Panel1.Width
        Me.TreeView2.Width = Me.Panel1.Width
        Me.ListView1.Width = Me.Panel1.Width
        Me.Button1.Left = 0
        Me.Button1.Top = 0
        Me.Button2.Left = 0
        Me.Button3.Left = 0
        Me.TreeView1.Left = 0
        Me.TreeView2.Left = 0
        Me.ListView1.Left = 0
        ' Re-runs the click handler of whichever section is visible, so its list height and the
        ' buttons below it follow the new panel height.
        If Me.ListView1.Visible Then Button3_Click(sender, e)
        If Me.TreeView1.Visible Then Button1_Click(sender, e)
        If Me.TreeView2.Visible Then Button2_Click(sender, e)
        '信息列表等
        TabControl1.Visible = True
        Me.xiaoxigrid.Width = TabControl1.Width
        Me.xiaoxigrid.Top = TabControl1.Top + TabControl1.Height + 2
        ' Leaves room for Button4 under the grid. Example: with Panel2.Height 600 and
        ' Button4.Height 23, the grid starts at 302 and is 300-3-23-2=272 high, and Button4 sits
        ' at 575 and ends at 598.
        Me.xiaoxigrid.Height = Me.Panel2.Height / 2 - 3 - Button4.Height - 2
        Me.xiaoxigrid.Left = TabControl1.Left
        Me.Button4.Top = xiaoxigrid.Top + xiaoxigrid.Height + 1 '新建消息按钮
        Button4.Left = xiaoxigrid.Left + xiaoxigrid.Width - Button4.Width
        ' Sizes the text box on the selected tab to fill that tab's client area. The other tab's
        ' text box simply copies that size.
        If TabControl1.SelectedIndex = 0 Then
            TextBox1.Height = TabPage1.ClientSize.Height
            TextBox1.Width = TabPage1.ClientSize.Width
            TextBox1.Top = 0
            TextBox1.Left = 0
            TextBox2.Size = TextBox1.Size
            TextBox2.Top = 0
            TextBox2.Left = 0
        ElseIf TabControl1.SelectedIndex = 1 Then
            TextBox2.Height = TabPage2.ClientSize.Height
            TextBox2.Width = TabPage2.ClientSize.Width
            TextBox2.Top = 0
            TextBox2.Left = 0
            TextBox1.Size = TextBox2.Size
            TextBox1.Top = 0
            TextBox1.Left = 0
        End If
        Me.TextBox3.Width = TreeView1.Width
        Me.TextBox3.Left = TreeView1.Left
        ' Pins the description box 5 px above the form's bottom edge.
        Me.TextBox3.Top = Me.ClientSize.Height - TextBox3.Height - 5
    End Sub

    ''' <summary>
    ''' Puts TreeView1 directly under Button1 and stacks Button2 and Button3 beneath it. Example:
    ''' with Panel1 500, buttons 25 and TextBox3 40, the height is 500-75-1-40+25-5=404.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.TreeView1.Top = Me.Button1.Height + Me.Button1.Top
        Me.TreeView1.Height = Me.Panel1.Height - Me.Button1.Height * 3 - 1 - Me.TextBox3.Height + Me.Button3.Height - 5
        Me.TreeView1.Visible = True
        Me.TreeView2.Visible = False
        Me.ListView1.Visible = False
        Me.Button2.Top = Me.TreeView1.Top + Me.TreeView1.Height
        Me.Button3.Top = Me.TreeView1.Top + Me.TreeView1.Height + Me.Button2.Height
        Me.TextBox3.Text = "基础设置：用于对系统主要内容进行设置。"
    End Sub

    ''' <summary>
    ''' Moves Button2 up under Button1 and places TreeView2 below it, using the same height formula
    ''' as TreeView1. Button3 then drops to just under the tree.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Button2.Top = Me.Button1.Top + Me.Button1.Height
        Me.TreeView2.Top = Me.Button2.Top + Me.Button2.Height
        Me.TreeView2.Height = Me.Panel1.Height - Me.Button1.Height * 3 - 1 - Me.TextBox3.Height + Me.Button3.Height - 5
        TreeView1.Visible = False
        Me.TreeView2.Visible = True
        Me.ListView1.Visible = False
        Me.Button3.Top = Me.TreeView2.Top + Me.TreeView2.Height
        Me.TextBox3.Text = "业务管理：系统功能项目的启动。"
    End Sub

    ''' <summary>
    ''' Button2 only needs moving when TreeView1 was open, because after Button2_Click it already
    ''' sits under Button1. TextBox3's text is left unchanged, and the list height leaves out the
    ''' TextBox3 term.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.TreeView1.Visible Then Me.Button2.Top = Me.Button1.Top + Me.Button1.Height
        Me.Button3.Top = Me.Button2.Top + Me.Button2.Height
        Me.ListView1.Top = Me.Button3.Height + Me.Button3.Top
        Me.ListView1.Height = Me.Panel1.Height - Me.Button1.Height * 3 - 1
        Me.TreeView1.Visible = False
        Me.TreeView2.Visible = False
        Me.ListView1.Visible = True
    End Sub

    ''' <summary>
    ''' Moving the splitter changes both panels' sizes, so the whole layout is recomputed.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        KongZhi_Resize(sender, e)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub

    ''' <summary>
    ''' The node Tag holds "||"-separated fields. QuShu picks field 2, which is the function code
    ''' passed to Show功能.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        If TreeView1.SelectedNode IsNot Nothing Then
            Dim bxfenduan As New TextSet.ZhiFu任意字符分段("||")
            Show功能(bxfenduan.QuShu(TreeView1.SelectedNode.Tag, 2))
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the function code. A code with no matching Case does nothing. Most branches
    ''' open a modal dialog, while "0502" and "0503" open non-modal MDI windows.
    ''' </summary>
    Sub Show功能(ByVal bh As String)
        Dim user权限 As New JiBenXinXi.YongHu("")
        gllei.GetG_SheZhi得到设置()

        Select Case bh
            Case "0101"
                Dim bxfrm编号设置 As New JiBenXinXi.Form编号规则定议()
                If user权限.qx权限单个("账套管理员", "账套管理员权限设定") Then bxfrm编号设置.ShowDialog()
            Case "0102"
                ' When G_GongGongOrKaifa is "1", only the trial version gets a message and nothing
                ' opens. Otherwise only the user admin, in any letter case, gets the command
                ' dialog.
                If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
                    If gllei.gShezhi公设置.G_bb版本ForGongGong = gl.gl.BanBen版本说明.试用版 Then
                        MsgBox("只有购买后才能使用该功能！", MsgBoxStyle.Information, "提示")
                    End If
                Else
                    If gllei.gShezhi公设置.G_yonghu.ToLower = "admin" Then
                        Dim bxfrm命令设置 As New 集团协同管控.ml命令设置()
                        bxfrm命令设置.ShowDialog()
                    End If
                End If
            Case "0201"
                Dim bxfrm设置 As New JiBenXinXi.frm核算主体()
                bxfrm设置.ShowDialog()
            Case "0202"
                ' Codes 0202, 0203, 020401 and 020402 all refuse to open while no accounting
                ' subject is selected, that is while G_ZhuTi is empty.
                If gllei.gShezhi公设置.G_ZhuTi = "" Then
                    MsgBox("未确定主体，不能够打开！请先增加主体，而后点击主窗口下方状态栏的""当前核算主体""对默认主体进行选择。", MsgBoxStyle.Information, "提示")
                Else
                    Dim bxfrm设置 As New JiBenXinXi.Form部门设置()
                    bxfrm设置.ShowDialog()
                End If
            Case "0203"
                If gllei.gShezhi公设置.G_ZhuTi = "" Then
                    MsgBox("未确定主体，不能够打开！请先增加主体，而后点击主窗口下方状态栏的""当前核算主体""对默认主体进行选择。", MsgBoxStyle.Information, "提示")
                Else
                    Dim bxfrm用户 As New JiBenXinXi.frm用户设置()
                    bxfrm用户.ShowDialog()
                End If
            Case "020401"
                If gllei.gShezhi公设置.G_ZhuTi = "" Then
                    MsgBox("未确定主体，不能够打开！请先增加主体，而后点击主窗口下方状态栏的""当前核算主体""对默认主体进行选择。", MsgBoxStyle.Information, "提示")
                Else
                    Dim bxfrm用户 As New JiBenXinXi.XianMuFenLieFrm()
                    bxfrm用户.ShowDialog()
                End If
            Case "020402"
                If gllei.gShezhi公设置.G_ZhuTi = "" Then
                    MsgBox("未确定主体，不能够打开！请先增加主体，而后点击主窗口下方状态栏的""当前核算主体""对默认主体进行选择。", MsgBoxStyle.Information, "提示")
                Else
                    Dim bxfrm用户 As New JiBenXinXi.Xiangmu项目维护()
                    bxfrm用户.ShowDialog()
                End If
            Case "0205"
                Dim bxfrm客户 As New JiBenXinXi.Frm客商()
                bxfrm客户.ShowDialog()
            Case "0207"
                MsgBox("本功能仅供开发人员使用", MsgBoxStyle.Information, "提示")
            Case "030202"
                Dim bxfrm测试 As New shebei.frm测试()
                bxfrm测试.ShowDialog()
            Case "030102"
                Dim bxfrm测试 As New shebei.Frm单据模板设置()
                bxfrm测试.ShowDialog()
            Case "00"

                Exit Sub
            Case "0206"
                Dim bxfrm测试 As New JiBenXinXi.Frm资金计划()
                bxfrm测试.ShowDialog()
            Case "0401"
                Dim bxfrm测试 As New FeiYongKongZhi.Form1
                bxfrm测试.ShowDialog()

            Case "040201"
                Dim bxfrm测试 As New JiBenXinXi.frmGG("成本管理账户", False, "")
                bxfrm测试.ShowDialog()
            Case "020701"
                Dim bxfrm测试 As New JiBenXinXi.frm模板设置()
                bxfrm测试.ShowDialog()
            Case "0403"
                Dim bxfrm测试 As New JiBenXinXi.frmRW操作("010101")
                bxfrm测试.ShowDialog()
            Case "0501"
                Dim bxfrm测试 As New baobiao.TabSet()
                bxfrm测试.ShowDialog()
            Case "0502"
                ' Single-instance pattern. An existing window that is still Created is restored
                ' and activated. A window that is Nothing or was closed is rebuilt as a child of
                ' this form's MDI parent.
                If bxfrm打开报表 Is Nothing Then
                    bxfrm打开报表 = New baobiao.Form1()
                    bxfrm打开报表.MdiParent = Me.MdiParent
                    bxfrm打开报表.Show()
                ElseIf bxfrm打开报表.Created Then
                    bxfrm打开报表.WindowState = FormWindowState.Normal
                    bxfrm打开报表.Activate()

                Else
                    bxfrm打开报表 = New baobiao.Form1()
                    bxfrm打开报表.MdiParent = Me.MdiParent
                    bxfrm打开报表.Show()
                End If
            Case "0503"
                ' bxfrm我的报表 is declared outside this class and follows the same reuse rules as the
                ' report window above.
                If bxfrm我的报表 Is Nothing Then
                    bxfrm我的报表 = New frm我的报表()
                    bxfrm我的报表.MdiParent = Me.MdiParent
                    bxfrm我的报表.Show()
                ElseIf bxfrm我的报表.Created Then
                    bxfrm我的报表.WindowState = FormWindowState.Normal
                    bxfrm我的报表.Activate()
                Else
                    bxfrm我的报表 = New frm我的报表()
                    bxfrm我的报表.MdiParent = Me.MdiParent
                    bxfrm我的报表.Show()
                End If
            Case "99"
                ' Unlike code "0102", this comparison is case-sensitive, so only the exact name
                ' admin passes.
                If gllei.gShezhi公设置.G_yonghu <> "admin" Then Exit Sub
                Dim bxfrm设置 As New Form1()
                bxfrm设置.ShowDialog()
            Case "020801" '账套项目设置
                If user权限.qx权限单个("账套级项目设置", "") Then
                    Dim frm账套项目 As New JiBenXinXi.zhangtaoxiangmu
                    frm账套项目.ShowDialog()
                End If
            Case "020802" '账套子项目设置
                If user权限.qx权限单个("账套级项目维护", "") Then
                    Dim frm账套子项目 As New JiBenXinXi.zTzixingmu子项设置
                    frm账套子项目.ShowDialog()
                End If
            Case "0220"
                ' Needs the subject-administrator right for the current subject. This is the only
                ' permission branch that tells the user access was refused.
                If user权限.qx权限单个("主体管理员", gllei.gShezhi公设置.G_ZhuTi) Then
                    Dim bxfrm通知 As New JiBenXinXi.Frm通知1
                    bxfrm通知.ShowDialog()
                Else
                    MsgBox("无权访问", MsgBoxStyle.Exclamation, "提示")
                End If
        End Select
    End Sub

    Private Sub TreeView2_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterSelect

    End Sub

    Private Sub TreeView2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        If TreeView2.SelectedNode IsNot Nothing Then
            Dim bxfenduan As New TextSet.ZhiFu任意字符分段("||")
            Show功能(bxfenduan.QuShu(TreeView2.SelectedNode.Tag, 2))
        End If
    End Sub

    ''' <summary>
    ''' Slides Panel3 toward its docked Left of Panel2.Width-Panel3.Width, moving 10% of the
    ''' remaining distance each tick. Example: with Panel2 800 and Panel3 200, Left goes 800, 780,
    ''' 762 and so on, snaps to 600 once it is at or below 602, and then stops the timer.
    ''' </summary>
    Private Sub Tiem特效_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tiem特效.Tick
        If bShow欢迎 = False Then
            Me.Panel3.Visible = True
            Panel3.Left = Panel2.Width
        End If
        bShow欢迎 = True
        ' When Panel3 is wider than Panel2, it is placed at the negative target at once, but the
        ' timer keeps running.
        If Panel3.Width > Panel2.Width Then
            Panel3.Left = Panel2.Width - Panel3.Width
        ElseIf Panel3.Left <= Panel2.Width - Panel3.Width + 2 Then
            Panel3.Left = Panel2.Width - Panel3.Width
            Tiem特效.Enabled = False
            Exit Sub
        Else
            ' Int rounds down, so even when under 10 px remain the panel still moves at least 1 px
            ' per tick and reaches the snap range.
            Panel3.Left = Int(Panel3.Left - (Panel3.Left - (Panel2.Width - Panel3.Width)) * 0.1)
        End If
        bxjia += 1
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    ''' <summary>
    ''' The label acts as a link to "My reports" through the same code path as the menu. The enter
    ''' and leave handlers switch the cursor to suit.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Show功能("0503")
    End Sub

    Private Sub Label4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseEnter
        Me.Cursor = Cursors.Hand

    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Dim bxcanvas As Graphics
        bxcanvas = e.Graphics '初始化Graphics对象
        ' Draws the separator halfway through the gap between Label2 and Label3. Example: Label2
        ' at top 10 with height 20 and Label3 at 50 give y = 30 + 10 = 40.
        Dim bxy As Integer = Label2.Top + Label2.Height + (Label3.Top - Label2.Top - Label2.Height) / 2
        Using bxpen As New Pen(Color.Blue, 1)
            bxcanvas.DrawLine(bxpen, 4, bxy, Panel3.ClientSize.Width - 8, bxy)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the user from a fresh gl.gl instance instead of gllei, then fills xiaoxigrid with that
    ''' user's messages.
    ''' </summary>
    Sub show我的消息显示()
        Dim bxxiaoxi As New JiBenXinXi.XiaoXi()
        Dim ggg As New gl.gl(True)
        bxxiaoxi.show我的消息(Me.xiaoxigrid, ggg.gShezhi公设置.G_yonghu, False)
    End Sub

    Private Sub 新建消息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新建消息ToolStripMenuItem.Click
        Dim bxfom消息 As New JiBenXinXi.FrmXiaoXi("")
        bxfom消息.ShowDialog()
    End Sub

    Private Sub 刷新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新ToolStripMenuItem.Click
        show我的消息显示()
    End Sub

    Private Sub 删除消息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除消息ToolStripMenuItem.Click
        ' FirstRow 0 is the hidden header, so nothing is deleted unless a message row is selected.
        If Me.xiaoxigrid.Selection.FirstRow > 0 Then
            If MsgBox("真的要删除该消息吗，删除后将不可以回复。", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = vbYes Then
                Dim bxxiaoxi As New JiBenXinXi.XiaoXi()
                Dim bxret As String = ""
                ' The id comes from the hidden column 0 Tag. A non-empty return string is an error
                ' to show, and in that case the grid is not refreshed.
                bxret = bxxiaoxi.del接收用户删除(xiaoxigrid.Cell(Me.xiaoxigrid.Selection.FirstRow, 0).Tag)
                If bxret <> "" Then
                    MsgBox(bxret, MsgBoxStyle.Exclamation, "提示")
                    Exit Sub
                End If
                show我的消息显示()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the link target and marks it changed, so the click opens the message through
    ''' readXiaoXi读消息 instead. Header rows and rows with an empty id are ignored.
    ''' </summary>
    Private Sub xiaoxigrid_HyperLinkClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.HyperLinkClickEventArgs) Handles xiaoxigrid.HyperLinkClick
        e.Changed = True
        e.URL = ""
        If e.Row <= 0 Then Exit Sub
        If Not xiaoxigrid.Cell(e.Row, 0).Tag = "" Then
            Dim bxxiaoxi As New JiBenXinXi.XiaoXi()
            bxxiaoxi.readXiaoXi读消息(xiaoxigrid.Cell(e.Row, 0).Tag, True)
        End If
    End Sub

    Private Sub xiaoxigrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xiaoxigrid.Load

    End Sub

    ''' <summary>
    ''' A right-click first selects the cell under the pointer, so the context-menu delete acts on
    ''' that row. Clicks on header row or column 0 are ignored.
    ''' </summary>
    Private Sub xiaoxigrid_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles xiaoxigrid.MouseDown
        If e.Button = MouseButtons.Right Then
            If xiaoxigrid.MouseCol <= 0 Then Exit Sub
            If xiaoxigrid.MouseRow <= 0 Then Exit Sub
            xiaoxigrid.Range(xiaoxigrid.MouseRow, xiaoxigrid.MouseCol, xiaoxigrid.MouseRow, xiaoxigrid.MouseCol).SelectCells()
        End If
    End Sub

    ''' <summary>
    ''' Opens the dialog that manages messages this user has sent.
    ''' </summary>
    Private Sub 我发送的消息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 我发送的消息ToolStripMenuItem.Click
        Dim bxfrm发出的消息 As New JiBenXinXi.frmXiaoXi管理()
        bxfrm发出的消息.ShowDialog()
    End Sub

    ''' <summary>
    ''' Button4 is a shortcut for the context-menu "new message" item.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        新建消息ToolStripMenuItem_Click(sender, e)
    End Sub
End Class
