' Lets the user pick a report system in ComboBox1, list its report definitions in TreeView1, view
' the selected definition's details in Label2 and list its sub-tables in Grid1, filtered by the
' conditions in Grid条件选择. Selecting a node or editing a condition only enables Timer1筛选, whose
' Tick does the Grid1 query and then disables itself. Double-clicking a Grid1 row checks the
' template and the view permission, then either opens a ShowTab window kept in bxfrm, or, when
' Gtab表里开 is True, returns the choice through gbyes and closes. bqidong stays False until
' Form1_Load ends, so handlers fired during setup neither query nor save settings.
Option Explicit On
Imports gl
Imports TongYong

Public Class Form1
    ''' <summary>
    ''' The instance created here only serves the GetTab call in Form1_Load, which replaces it with
    ''' one built from the settings table.
    ''' </summary>
    Dim bty As New TongYong.TongYongData("")
    Dim bTYShu As Integer
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' The caller sets this before the form loads; True hides the toolbar and makes a double-click
    ''' hand back the selection instead of opening a window.
    ''' </summary>
    Public Gtab表里开 As Boolean = False
    ''' <summary>
    ''' Filled as "mobanbid,savewhere"; for example mobanbid "M7" and savewhere "a=1" give "M7,a=1".
    ''' </summary>
    Public gbyes As String = ""
    Dim btu As New fuzhudll.Frm图片
    Dim bMoBan As MoBanAndZiBiao = New MoBanAndZiBiao
    Dim bdq当前tag As String
    Dim bqidong As Boolean = False
    ''' <summary>
    ''' Slots 1 to frmshu hold opened windows; slot 0 is never filled, so 10000 is the usable
    ''' maximum.
    ''' </summary>
    Dim bxfrm() As ShowTab = New ShowTab(10000) {}
    ''' <summary>
    ''' Only ever grows while the form lives; windows the user closes keep their slot.
    ''' </summary>
    Dim frmshu As Integer
    Dim byonghu As New JiBenXinXi.YongHu("")
    Dim bTiaoJianGrid As TiaoJian条件选择设置grid

    Private Sub Grid1_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Walks every slot from 1 to frmshu, including windows already closed by the user, so no
        ' ShowTab outlives this form.
        If frmshu > 0 Then
            For zz As Integer = 1 To frmshu
                bxfrm(zz).gts退出时提示 = False
                bxfrm(zz).Close()
                bxfrm(zz).Dispose()
            Next
        End If
    End Sub



    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        G_JL上次主表bid = ""
        G_JL上次条件 = ""
        If Gtab表里开 = True Then
            ToolStrip1.Visible = False
        End If
        ' Rows of the settings table are read as property/value pairs from the shuxing and zhi
        ' columns.
        bty = New TongYong.TongYongData(bty.GetTab("报表系统表名设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        ' Single quotes are doubled so the account and subject values stay inside their SQL string
        ' literals.
        bty.Col(TongYong.TongYongData.sx属性.字段) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and zhuti='" & Replace(gllei.gShezhi公设置.G_ZhuTi, "'", "''") & "'"
        TreeView1.ImageList = btu.ImageList1
        bMoBan.set报表体系ShowCom(ComboBox1, "")
        bTYShu = ComboBox1.Items.Count + 1
        Me.Grid1.Locked = True
        Me.Grid1.MultiSelect = False
        ' Column 0 stays hidden, but its Tag carries the sub-table key that double-click and
        ' delete read.
        Me.Grid1.Column(0).Visible = False
        ' Only "1" selects RadioButton1; any other stored value, including empty, selects
        ' RadioButton2. bqidong is still False here, so CheckedChanged does not write the value
        ' back.
        If gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "1" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        bTiaoJianGrid = New TiaoJian条件选择设置grid(Grid条件选择)
        bqidong = True
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        AfterSelect2()


    End Sub
    ''' <summary>
    ''' Shared body for node selection; it does nothing until Form1_Load has finished.
    ''' </summary>
    Private Sub AfterSelect2()
        If bqidong Then

            If Me.TreeView1.SelectedNode Is Nothing Then
                Exit Sub
            End If
            Dim bshuju As gl.shuju数据控制 = New gl.shuju数据控制
            ' The node's Tag is used as the bid key into BaoBiaoName.
            bshuju.Begin("BaoBiaoName", "bid='" & Replace(CStr(TreeView1.SelectedNode.Tag), "'", "''") & "'")
            ' A blank name leaves the condition grid as it is and empties Label2, but the timer
            ' below is still armed.
            If bshuju.row("name") <> "" Then
                bTiaoJianGrid.show条件查询(bshuju.brow)
                bdq当前tag = Me.TreeView1.SelectedNode.Tag
                Label2.Text = "编号:" & bshuju.row("bianhao") & gllei.ts.H回车
                Label2.Text = Label2.Text & "表名:" & bshuju.row("name") & gllei.ts.H回车
                Label2.Text = Label2.Text & "有效保存范围:" & bshuju.row("savefanwei") & gllei.ts.H回车
                Label2.Text = Label2.Text & "模板名称:" & bshuju.row("mobanname") & gllei.ts.H回车
                Label2.Text = Label2.Text & "存储关键项:" & bshuju.row("tiaoJianxiangmu") & gllei.ts.H回车
                Label2.Text = Label2.Text & gllei.ts.H回车
                Label2.Text = Label2.Text & "最后修改时间:" & bshuju.row("editdate") & gllei.ts.H回车
                Label2.Text = Label2.Text & "最后修改人:" & bshuju.row("editEndRen") & gllei.ts.H回车
                Label2.Text = Label2.Text & "最后标记完成人:" & bshuju.row("biaojigongzuwancheng")
            Else
                Label2.Text = ""
            End If
            ' The Grid1 refresh is deferred to Timer1筛选_Tick, so several quick triggers collapse
            ' into one query.
            Timer1筛选.Enabled = True
        End If
    End Sub
    Private Sub Grid1_DoubleClick1(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.Selection.FirstRow > 0 Then
            Dim btmpbid, btmps As String
            Dim bzrow As DataRow
            btmpbid = ""
            btmps = ""
            ' The hidden column 0 Tag of the selected row identifies the sub-table row.
            bzrow = bMoBan.Getzibiaorow(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
            If bzrow Is Nothing = False Then
                btmpbid = bzrow("mobanbid").ToString
                btmps = bzrow("savewhere").ToString
                bzrow = bMoBan.GetMoBanRow(bzrow("mobanbid").ToString, "")
                If bzrow Is Nothing = False Then
                    ' The template's quanxian text is placed into bMoBan.bxt before qx查看表 is asked
                    ' about the same row.
                    bMoBan.bxt.GText = bzrow("quanxian").ToString
                    If bMoBan.qx查看表(bzrow) = False Then
                        MsgBox("你没有查看该表的权力", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If
                Else
                    MsgBox("表的模板已不存在", vbInformation, "提示")
                    Exit Sub
                End If
            Else
                ' Execution continues here with btmpbid still empty, so the check below shows a
                ' second message and exits.
                MsgBox("表已不存在", vbInformation, "提示")
            End If
            If btmpbid = "" Then
                MsgBox("表不存在，可能已被管理员删除，请重新打开！")
                Exit Sub
            End If
            If Gtab表里开 = False Then

                ' The counter is raised first and rolled back on overflow, so the 10001st open is
                ' refused and leaves the count at 10000.
                frmshu = frmshu + 1
                If frmshu > 10000 Then
                    MsgBox("不可以再进行打开，最多可以打开10000次，你可以退出本窗口，再打开。", MsgBoxStyle.Information, "提示")
                    frmshu = frmshu - 1
                    Exit Sub
                End If
                bxfrm(frmshu) = New ShowTab(btmpbid, btmps, "", "")
                If RadioButton1.Checked Then
                    bxfrm(frmshu).Gqd启动计算方法为单表 = True
                Else
                    bxfrm(frmshu).Gqd启动计算方法为单表 = False
                End If
                bxfrm(frmshu).Show()
            Else
                gbyes = btmpbid & "," & btmps

                Me.Close()
            End If
        End If

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' ComboBox1.Top and TreeView1.Top are reassigned further down, so the sizes computed here
        ' use their positions from before this resize.
        Me.TreeView1.Height = ClientSize.Height - TreeView1.Top - 130
        Me.Label2.Top = TreeView1.Top + TreeView1.Height + 3
        Grid1.Width = ClientSize.Width - TreeView1.Width - 10 - TreeView1.Left
        Grid1.Left = TreeView1.Left + TreeView1.Width + 3
        Grid1.Top = ComboBox1.Top + Grid条件选择.Height + 2
        Grid1.Height = ClientSize.Height - Grid1.Top - 10
        ComboBox1.Top = RadioButton1.Height + 2 + RadioButton1.Top
        TreeView1.Top = ComboBox1.Top + ComboBox1.Height + 2
        RadioButton1.Left = Grid1.Left
        RadioButton2.Left = RadioButton1.Left + RadioButton2.Width + 3
        Grid条件选择.Top = ComboBox1.Top
        Grid条件选择.Width = Grid1.Width
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If bMoBan.GetbidForCombox当前bid(ComboBox1) <> "" Then
            ' Replaces the zhuti filter set in Form1_Load with a filter on the report system
            ' chosen in the combo box, then rebuilds the tree.
            bty.Col(TongYong.TongYongData.sx属性.字段) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and xitong='" & Replace(bMoBan.GetbidForCombox当前bid(ComboBox1), "'", "''") & "'"
            bty.showTree(TreeView1)
        End If
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        If TreeView1.SelectedNode Is Nothing = False Then
            Dim bcuowu As String
            ' An empty return means the sub-table was created; any other text is shown as the
            ' error.
            bcuowu = bMoBan.c创建子表(TreeView1.SelectedNode.Tag, Me.Grid1, bTiaoJianGrid.GetTiaoJian条件串)
            If bcuowu <> "" Then
                MsgBox(bcuowu, MsgBoxStyle.Information, "提示")
            End If
        End If

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Grid1.Selection.FirstRow > 0 Then
            Dim bcuowu As String
            ' The sub-table is deleted by its column 0 Tag; a non-empty return is shown as the
            ' error.
            bcuowu = bMoBan.del子表(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag, Grid1)
            If bcuowu <> "" Then
                MsgBox(bcuowu, MsgBoxStyle.Information, "提示")
            End If
        End If
    End Sub

    Private Sub Grid1_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Skipped during loading, so the initial RadioButton setup is not stored as a user
        ' preference.
        If bqidong Then
            If RadioButton1.Checked = True Then
                gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "1"
                byonghu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "子表打开时的执行方法", "", "1", "", 0, "", "")
            Else
                gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "0"
                byonghu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "子表打开时的执行方法", "", "0", "", 0, "", "")
            End If
            ' Refreshes the global settings after the preference change.
            gllei.SetG_Shezhi赋值设置()
        End If
    End Sub
    Private Sub Timer1筛选_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1筛选.Tick
        ' With no node selected, the timer is turned off without querying.
        If Me.TreeView1.SelectedNode Is Nothing Then
            Timer1筛选.Enabled = False
            Exit Sub
        End If
        bMoBan.showgrid(Me.TreeView1.SelectedNode.Tag, Me.Grid1, False, 0, bTiaoJianGrid.GetTiaoJian条件串)
        Timer1筛选.Enabled = False
    End Sub

    Private Sub Grid条件选择_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid条件选择.CellChange
        If Me.bTiaoJianGrid.GX现在不可以进行刷新 = False Then
            ' Edits in the last column never trigger a refresh, and nothing does while GX现在不可以进行刷新
            ' is True.
            If e.Col = Grid条件选择.Cols - 1 Then
                Exit Sub
            End If

            Timer1筛选.Enabled = True
        End If
    End Sub

    Private Sub Grid条件选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid条件选择.Load

    End Sub

    Private Sub 清除条件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清除条件ToolStripMenuItem.Click
        ' Clears row 1 of the selected columns only when a data row exists, there are more than
        ' two columns, and the selection starts after column 0.
        If Grid条件选择.Rows > 1 Then
            If Grid条件选择.Cols > 2 Then
                If Grid条件选择.Selection.FirstCol > 0 Then
                    For zz As Integer = Grid条件选择.Selection.FirstCol To Grid条件选择.Selection.LastCol
                        Grid条件选择.Cell(1, zz).Text = ""
                    Next
                End If
            End If
        End If

    End Sub

End Class
