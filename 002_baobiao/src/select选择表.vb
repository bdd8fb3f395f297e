' Runs a picker dialog that lets the user choose a report table, and optionally a cell, range or
' named alias in it, then hands the choice back through the public bYes string. The left side
' browses templates through one of two trees: TreeView1, fed by ComboBox1, or TreeView2, holding
' the user's own reports. Grid1 lists the sub-tables of the chosen template. A template or
' sub-table opens read-only in Grid2, with Grid别名 beside it listing aliases; Button3 records the
' selection and returns to the browse view. Button1 builds bYes, saves the choice in the G_JL
' globals so Load can reopen it next time, and hides the form.
Imports gl
Imports FlexCell
Public Class select选择表
    Dim bxbiao As New MoBanAndZiBiao
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Cell address, range or alias picked in Button3; Button1 puts it after the first comma of
    ''' bYes. Every new open or tree selection resets it to empty.
    ''' </summary>
    Dim gjl记录选择的表的单元格 As String
    ''' <summary>
    ''' Result string. Only Button1 assigns it, so cancelling through Button2 leaves any earlier
    ''' value in place.
    ''' </summary>
    Public bYes As String
    Dim btu As New fuzhudll.Frm图片
    Dim bXT已写 As Boolean = False '用来记录体系是否已经生成过了
    Dim bGR已写 As Boolean = False '用来记录个人报表是否已经生成过了
    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Stays False until Load runs, and RadioButton1_CheckedChanged does nothing while it is False.
    ''' This keeps designer-time or early Checked changes from loading the trees.
    ''' </summary>
    Dim bqd As Boolean = False
    Dim bjlMbbid As String '记录上次打开的表id
    Dim BTiaoJian As String '记录上次打开的表子表id
    ''' <summary>
    ''' Names the grid that last got focus ("grid2" or "grid别名"). Button3 reads it to decide which
    ''' grid's selection counts.
    ''' </summary>
    Dim bx活grid As String = ""
    Dim bFileLei As New Class树选
    ''' <summary>
    ''' 记录用户shiyong ren
    ''' </summary>
    ''' <remarks></remarks>
    Public bYongHuHao As String = ""
    ''' <summary>
    ''' Lays out the grids, restores the radio choice when the user has changed, then reopens the
    ''' table and condition saved by the last Button1 confirm.
    ''' </summary>
    Private Sub select选择表_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid1.Column(0).Visible = False
        Grid2.Column(0).Visible = False
        bqd = True
        ' Runs only when the logged-in user differs from bYongHuHao. bqd is already True here, so
        ' the radio change below does load the tree.
        If Not bYongHuHao = gllei.gShezhi公设置.G_yonghu Then
            '说明已变更用户了
            If g_JLYongHu用户选择 = yx用户的选择.b报表体系 Then
                RadioButton1.Checked = True
                ' Setting Checked to a value it already has raises no CheckedChanged, so the
                ' handler is called directly to make sure the report-system tree gets filled.
                RadioButton1_CheckedChanged(sender, e)
            Else
                RadioButton2.Checked = True
            End If
            bYongHuHao = gllei.gShezhi公设置.G_yonghu
        End If

        Grid1.Rows = 1
        Grid1.Cols = 1
        Grid2.Top = 0
        Grid2.Left = 0
        Grid2.Size = Me.ClientSize
        Grid2.Height = Grid2.Height - Button3.Height
        Grid2.Top = Button3.Height + 5
        Grid1.Locked = True
        ' G_JL上次主表bid and G_JL上次条件 are written by Button1_Click; with no saved table nothing opens
        ' and the browse view stays.
        If Not G_JL上次主表bid = "" Then
            bjlMbbid = G_JL上次主表bid
            If Not G_JL上次条件 = "" Then
                BTiaoJian = G_JL上次条件
            Else
                BTiaoJian = ""
            End If
            openGrid(bjlMbbid, BTiaoJian)
        End If
    End Sub
    ''' <summary>
    ''' 打开表 分析打开方式
    ''' </summary>
    ''' <param name="MOBanHao">模板号</param>
    ''' <param name="TiaoJian">条件号</param>
    ''' <remarks></remarks>
    Private Sub openGrid(ByVal MOBanHao As String, ByVal TiaoJian As String)
        ' An empty template id with a non-empty condition still goes on. The template lookup below
        ' then most likely fails and shows the missing-template message.
        If MOBanHao = "" And TiaoJian = "" Then Exit Sub
        gjl记录选择的表的单元格 = ""
        Dim G1, G1zi As DataRow
        G1 = bxbiao.GetMoBanRow(MOBanHao, "")
        If Not G1 Is Nothing Then
            ' The row's permission text is loaded into bxbiao.bxt before qx查看表 judges whether this
            ' user may view the table; a refusal aborts before any grid changes.
            bxbiao.bxt.GText = G1("quanxian").ToString
            If bxbiao.qx查看表(G1) = False Then
                MsgBox("你没有权限打开本表" & G1("bianhao").ToString & " " & G1("name").ToString, MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        Else
            MsgBox("要打开的表模板已不存在！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        RadioButton1.Visible = False
        RadioButton2.Visible = False
        Dim b As String
        ' An empty condition means open the bare template; otherwise the condition selects a
        ' stored sub-table whose data is opened.
        If TiaoJian = "" Then
            b = bxbiao.Open只打开模板(MOBanHao, Grid2)
            ' Open只打开模板 returns an empty string on success; any other text is treated as failure.
            If b = "" Then
                ' Get别名的表 sizes Grid记录别名 from Grid2, so it must run after Grid2 has been filled by
                ' the open call above.
                bgset.DataToGrid(Get别名的表(G1("bieMingAll").ToString), "", Grid别名, 1, True, True)
                ' Rows > 1 means at least one alias besides the header row. Only then is the alias
                ' panel shown and the layout recomputed to make room for it.
                If Grid别名.Rows > 1 Then
                    Grid别名.Visible = True
                    Grid别名.Column(0).Visible = False
                    Grid别名.SelectionMode = FlexCell.SelectionModeEnum.ByRow
                    Grid别名.Column(1).Locked = True
                    Grid别名.Column(2).Locked = True
                    bgset.AutoFit自动调整列宽(Grid别名)
                    bResize()
                End If
                bjlMbbid = MOBanHao
                BTiaoJian = ""
                Me.Text = G1("name").ToString & " -以模板方式打开"
                Grid2.Visible = True
                Button3.Visible = True
                Grid2.Locked = True
                Label1.Visible = False
                Label2.Visible = False
                Grid1.Visible = False
                ComboBox1.Visible = False
                TreeView2.Visible = False
            Else
                MsgBox("没有指定的表", MsgBoxStyle.Information, "提示")
            End If
        Else
            G1zi = bxbiao.GetzibiaoRowFor条件(MOBanHao, TiaoJian)
            If Not G1zi Is Nothing Then

                ' The stored template id and savewhere of the sub-table row replace the arguments,
                ' so later Button1 lookups use the row's own values.
                bjlMbbid = G1zi("mobanbid").ToString
                BTiaoJian = G1zi("savewhere")
                bxbiao.Opensj显示数据打开(G1zi("mobanbid").ToString, G1zi("savewhere"), Grid2)
                bgset.DataToGrid(Get别名的表(G1("bieMingAll").ToString), "", Grid别名, 1, True, True)
                If Grid别名.Rows > 1 Then
                    Grid别名.Visible = True
                    Grid别名.Column(0).Visible = False
                    Grid别名.SelectionMode = FlexCell.SelectionModeEnum.ByRow
                    Grid别名.Column(1).Locked = True
                    Grid别名.Column(2).Locked = True
                    bgset.AutoFit自动调整列宽(Grid别名)
                    bResize()
                End If
                Grid2.Visible = True
                Grid2.AutoRedraw = True
                Grid2.Refresh()
                Button3.Visible = True
                Me.Text = G1zi("name").ToString & " -以数据方式打开(子表)"
                Grid2.Locked = True
                ComboBox1.Visible = False
                Grid1.Visible = False
                TreeView2.Visible = False
            Else
                BTiaoJian = ""
                MsgBox("想要打开的内容不存在", MsgBoxStyle.Information, "提示")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the sub-tables of the chosen template in Grid1 and also marks the template itself as
    ''' the current choice, so Button1 can confirm it with no sub-table.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' showgrid returns empty on success; any other result collapses Grid1 to a single header
        ' cell.
        If Not bxbiao.showgrid(TreeView1.SelectedNode.Tag, Grid1, False, 0, "") = "" Then
            Grid1.Rows = 1
            Grid1.Cols = 1
        End If

        bjlMbbid = TreeView1.SelectedNode.Tag
        BTiaoJian = ""
        gjl记录选择的表的单元格 = ""

    End Sub

    ''' <summary>
    ''' Opens the double-clicked sub-table as data. Row 0 is the header, and the sub-table key is
    ''' kept in the Tag of column 0.
    ''' </summary>
    Private Sub Grid1_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        gjl记录选择的表的单元格 = ""
        If Grid1.Selection.FirstRow > 0 Then
            Dim g As DataRow = bxbiao.Getzibiaorow(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
            If Not g Is Nothing Then
                Dim G1 As DataRow = bxbiao.GetMoBanRow(g("mobanbid").ToString, "")
                If Not G1 Is Nothing Then
                    bxbiao.bxt.GText = G1("quanxian").ToString
                    If bxbiao.qx查看表(G1) = False Then
                        MsgBox("你没有权限打开本表" & G1("bianhao").ToString & " " & G1("name").ToString, MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If

                Else
                    MsgBox("要打开的表模板已不存在！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                bjlMbbid = g("mobanbid").ToString
                BTiaoJian = g("savewhere")
                bxbiao.Opensj显示数据打开(g("mobanbid").ToString, g("savewhere"), Grid2)
                bgset.DataToGrid(Get别名的表(G1("bieMingAll").ToString), "", Grid别名, 1, True, True)
                If Grid别名.Rows > 1 Then
                    Grid别名.Visible = True
                    Grid别名.Column(0).Visible = False
                    Grid别名.SelectionMode = FlexCell.SelectionModeEnum.ByRow
                    Grid别名.Column(1).Locked = True
                    Grid别名.Column(2).Locked = True
                    ' Calling the Resize handler here only runs bResize; unlike the other open
                    ' paths, no AutoFit is applied to the alias grid.
                    Select选择表_Resize(Sender, e)
                End If
                Grid2.Visible = True
                Grid2.AutoRedraw = True
                Grid2.Refresh()
                Button3.Visible = True
                Me.Text = g("name").ToString & " -以数据方式打开"
                Grid2.Locked = True
                ComboBox1.Visible = False
                Grid1.Visible = False
                TreeView2.Visible = False
                RadioButton1.Visible = False
                RadioButton2.Visible = False
            Else
                BTiaoJian = ""
                MsgBox("想要打开的内容不存在", MsgBoxStyle.Information, "提示")
            End If
        End If
        ' Runs even when nothing opened, keeping the layout in step after a header-row
        ' double-click or a failed lookup.
        bResize()
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    ''' <summary>
    ''' Turns the current selection into gjl记录选择的表的单元格 and switches back from the table view to the
    ''' browse view.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        gjl记录选择的表的单元格 = ""
        ' A Grid2 selection counts only if Grid2 last had focus; otherwise a Grid别名 row is used.
        ' With neither, the choice stays empty.
        If Grid2.Selection.FirstRow > 0 And bx活grid = "grid2" Then
            ' Grid记录别名 mirrors Grid2 cell for cell. An alias recorded at the selected top-left
            ' cell wins over the plain address.
            If Grid记录别名.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Text = "" Then
                Dim th1, th2 As String
                ' Address is column-header text followed by row-header text. For example, header
                ' "B" and row header "3" give "B3", and a selection ending under "D" and "5"
                ' becomes "B3:D5".
                th1 = Grid2.Cell(0, Grid2.Selection.FirstCol).Text + Grid2.Cell(Grid2.Selection.FirstRow, 0).Text
                th2 = Grid2.Cell(0, Grid2.Selection.LastCol).Text + Grid2.Cell(Grid2.Selection.LastRow, 0).Text
                If th1 = th2 Then
                    gjl记录选择的表的单元格 = th1
                Else
                    gjl记录选择的表的单元格 = th1 + ":" + th2
                End If
            Else
                gjl记录选择的表的单元格 = Grid记录别名.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Text
            End If

        Else
            If Grid别名.Selection.FirstRow > 0 And bx活grid = "grid别名" Then
                ' Column 1 of Grid别名 holds the alias name.
                gjl记录选择的表的单元格 = Grid别名.Cell(Grid别名.Selection.FirstRow, 1).Text
            End If
        End If

        Grid别名.Visible = False
        Button3.Visible = False
        Grid2.Visible = False
        Label1.Visible = True
        Label1.Text = gjl记录选择的表的单元格
        If RadioButton1.Checked Then
            ComboBox1.Visible = True
            Grid1.Visible = True
            TreeView2.Visible = False
            TreeView1.Visible = True
        Else
            ComboBox1.Visible = False
            Grid1.Visible = True
            TreeView2.Visible = True
            TreeView1.Visible = False
        End If
        RadioButton1.Visible = True
        RadioButton2.Visible = True
    End Sub
    ''' <summary>
    ''' Lays out both views at once: the table view is Grid2 under Button3, with Grid别名 on the
    ''' right; the browse view is the trees, Grid1 and the bottom buttons.
    ''' </summary>
    Private Sub bResize()
        Grid2.Size = Me.ClientSize
        Grid2.Top = Button3.Height + 3
        ' Leaves Button3's height plus 6 pixels free, 3 above and 3 below Grid2.
        Grid2.Height = Me.ClientSize.Height - Button3.Height - 6
        TreeView2.Top = ComboBox1.Top
        TreeView2.Left = ComboBox1.Left
        TreeView2.Width = TreeView1.Width
        TreeView2.Height = TreeView1.Height + TreeView1.Top - ComboBox1.Top
        ' Leaves room for the bottom button row: one button height plus a quarter of one.
        Grid1.Height = Me.ClientSize.Height - Grid1.Top - Button1.Height - Button1.Height / 4
        Grid1.Width = Me.ClientSize.Width - TreeView2.Left - TreeView2.Width - 3
        Button1.Top = Grid1.Top + Grid1.Height + 5
        Button2.Top = Button1.Top
        Button4.Top = Button1.Top
        Label1.Top = Button1.Top
        Label2.Top = Label1.Top + Label1.Height + 2
        If Grid别名.Visible Then
            Grid别名.Top = Grid2.Top
            Grid别名.Width = 180
            ' The alias grid is a fixed 180 wide, 2 pixels from the right edge, and Grid2 shrinks
            ' to the client width minus 184.
            Grid别名.Left = Me.ClientSize.Width - Grid别名.Width - 2
            Grid别名.Height = Grid2.Height
            Grid2.Width = Me.ClientSize.Width - Grid别名.Width - 4
            Grid2.Left = 1
        End If
        TreeView2.Height = Grid1.Height
        TreeView1.Height = Grid1.Height - ComboBox1.Height - ComboBox1.Height / 2
        Button2.Left = Me.ClientSize.Width - Button2.Width - 30
        Button1.Left = Me.ClientSize.Width - Button2.Width * 2 - 50
    End Sub
    Private Sub Select选择表_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        bResize()
    End Sub

    Private Sub Grid2_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid2.DoubleClick
        Button3_Click(Sender, e)
    End Sub

    Private Sub Grid2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.GotFocus
        bx活grid = "grid2"
    End Sub

    Private Sub Grid2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid2.Load

    End Sub

    ''' <summary>
    ''' Opens the selected tree node as a bare template. TreeView1 keeps the template id in Tag and
    ''' TreeView2 keeps it in Name.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim b As String = ""
        If RadioButton1.Checked Then
            If Not TreeView1.SelectedNode Is Nothing Then
                b = TreeView1.SelectedNode.Tag
            Else
                MsgBox("没有选定内容！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        Else
            If Not TreeView2.SelectedNode Is Nothing Then
                b = TreeView2.SelectedNode.Name
            Else
                MsgBox("没有选定内容！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        End If
        gjl记录选择的表的单元格 = ""
        Dim G1 As DataRow = bxbiao.GetMoBanRow(b, "")
        If Not G1 Is Nothing Then
            bxbiao.bxt.GText = G1("quanxian").ToString
            If bxbiao.qx查看表(G1) = False Then
                MsgBox("你没有权限打开本表" & G1("bianhao").ToString & " " & G1("name").ToString, MsgBoxStyle.Information, "提示")
                Exit Sub
            End If

        Else
            MsgBox("要打开的表模板已不存在！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        RadioButton1.Visible = False
        RadioButton2.Visible = False
        If RadioButton1.Checked Then
            Dim B1 As String = bxbiao.Open只打开模板(TreeView1.SelectedNode.Tag, Grid2)
            If B1 = "" Then
                bgset.DataToGrid(Get别名的表(G1("bieMingAll").ToString), "", Grid别名, 1, True, True)
                If Grid别名.Rows > 1 Then
                    Grid别名.Visible = True
                    Grid别名.Column(0).Visible = False
                    Grid别名.SelectionMode = FlexCell.SelectionModeEnum.ByRow
                    Grid别名.Column(1).Locked = True
                    Grid别名.Column(2).Locked = True
                    bgset.AutoFit自动调整列宽(Grid别名)
                    bResize()
                End If
                bjlMbbid = TreeView1.SelectedNode.Tag
                BTiaoJian = ""
                Me.Text = TreeView1.SelectedNode.Text & " -以模板方式打开"
                Grid2.Visible = True
                Button3.Visible = True
                Grid2.Locked = True
                Label1.Visible = False
                Label2.Visible = False
                Grid1.Visible = False
                ComboBox1.Visible = False
                TreeView2.Visible = False
            Else
                MsgBox("没有指定的表", MsgBoxStyle.Information, "提示")
            End If
        Else
            If Not TreeView2.SelectedNode Is Nothing Then
                ' Nodes whose Name ends in "f" are skipped without a message, the same rule
                ' TreeView2_AfterSelect applies. The permission lookup above has already run by
                ' then.
                If Mid(TreeView2.SelectedNode.Name, TreeView2.SelectedNode.Name.Length, 1) = "f" Then
                    Return
                End If
                Dim B1 As String = bxbiao.Open只打开模板(TreeView2.SelectedNode.Name, Grid2)
                If B1 = "" Then
                bgset.DataToGrid(Get别名的表(G1("bieMingAll").ToString), "", Grid别名, 1, True, True)
                    If Grid别名.Rows > 1 Then
                        Grid别名.Visible = True
                        Grid别名.Column(0).Visible = False
                        Grid别名.SelectionMode = FlexCell.SelectionModeEnum.ByRow
                        Grid别名.Column(1).Locked = True
                        Grid别名.Column(2).Locked = True
                        bgset.AutoFit自动调整列宽(Grid别名)
                        bResize()
                    End If
                    bjlMbbid = TreeView2.SelectedNode.Name
                    BTiaoJian = ""
                    Me.Text = TreeView2.SelectedNode.Text & "  -以模板方式打开"
                    Grid2.Visible = True
                    Button3.Visible = True
                    Grid2.Locked = True
                    Label1.Visible = False
                    Label2.Visible = False
                    Grid1.Visible = False
                    ComboBox1.Visible = False
                    TreeView2.Visible = False
                Else
                    MsgBox("没有指定的表", MsgBoxStyle.Information, "提示")
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Confirms the choice: bYes becomes template id, then selected cell text, then, for a
    ''' sub-table, its condition turned into a formula.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If bjlMbbid = "" Then
            MsgBox("没有要选择的表！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If


        If BTiaoJian <> "" Then
            ' Looks the sub-table up again by template and condition, so a sub-table deleted while
            ' the dialog was open is refused.
            Dim G1zi As DataRow = bxbiao.GetzibiaoRowFor条件(bjlMbbid, BTiaoJian)
            If G1zi Is Nothing Then
                MsgBox("选择的子表已不存在！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            Dim s As String = ""
            s = bxbiao.fj分解条件为公式(G1zi("savewhere").ToString)
            ' The comma is added only when the formula is non-empty. With id "12", cell "B3" and
            ' formula "x" bYes is "12,B3,x"; with no formula it is "12,B3". An empty cell still
            ' leaves "12,".
            If Not s = "" Then
                s = "," & s
            End If
            G_JL上次条件 = G1zi("savewhere").ToString
            bYes = bjlMbbid & "," & gjl记录选择的表的单元格 & s
            G_JL上次主表bid = bjlMbbid
            ' The form is only hidden, so its fields, bYes included, stay readable after it
            ' closes.
            Me.Hide()
        Else
            If Not bjlMbbid = "" Then
                bYes = bjlMbbid & "," & gjl记录选择的表的单元格
                G_JL上次主表bid = bjlMbbid
                G_JL上次条件 = ""
                Me.Hide()
            Else
                MsgBox("没有要选择的表！", MsgBoxStyle.Information, "提示")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView1 for the current account set and the bid picked in ComboBox1, and clears
    ''' Grid1 to its header row. An empty bid leaves everything as is.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If bxbiao.GetbidForCombox当前bid(ComboBox1) = "" Then
        Else
            bxbiao.showMoBanTree(TreeView1, gllei.gShezhi公设置.G_zhangTao, bxbiao.GetbidForCombox当前bid(ComboBox1))

            Grid1.Rows = 1

        End If
    End Sub

    ''' <summary>
    ''' Also handles switching to RadioButton2, because unchecking RadioButton1 raises this same
    ''' event. Each tree is filled at most once, as tracked by bXT已写 and bGR已写.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If bqd = True Then
            If RadioButton1.Checked Then
                g_JLYongHu用户选择 = yx用户的选择.b报表体系
                ComboBox1.Visible = True
                TreeView1.Visible = True
                TreeView1.ImageList = btu.ImageList1
                If bXT已写 = False Then
                    bxbiao.set报表体系ShowCom(ComboBox1, "")
                    bXT已写 = True
                End If
                TreeView2.Visible = False
            Else

                g_JLYongHu用户选择 = yx用户的选择.i我的报表
                ComboBox1.Visible = False
                TreeView1.Visible = False
                TreeView2.Visible = True
                If bGR已写 = False Then
                    bFileLei.Show我的报表(TreeView2, ImageList1, gllei.gShezhi公设置.G_yonghu)
                    If TreeView2.Nodes.Count = 0 Then
                        MsgBox("您没有报表！", MsgBoxStyle.Information, "提示")
                        ' Switching back re-enters this handler and shows the report-system tree.
                        ' bGR已写 is still set below, so the empty personal tree is not queried
                        ' again.
                        RadioButton1.Checked = True
                    Else
                        bgset.AutoFit自动调整列宽(Grid1)
                    End If
                    bGR已写 = True
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Clears Grid记录别名 to Grid2's size, then turns the bieMingAll text into a two-column table of
    ''' alias name and position. Alias names are also written into Grid记录别名 at their row and column.
    ''' </summary>
    Private Function Get别名的表(ByVal T As String) As DataTable
        Dim t1 As DataTable, t1表 As DataTable
        t1表 = gllei.GetNewDateTableStrOrDouble新表("别名名称,位置", "")
        Dim tx As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
        tx.GText = T

        Grid记录别名.Rows = Grid2.Rows
        Grid记录别名.Cols = Grid2.Cols
        Dim i, j As Integer
        ' Loops start at 1, so header row 0 and column 0 are not cleared.
        For i = 1 To Grid2.Rows - 1
            For j = 1 To Grid2.Cols - 1
                Grid记录别名.Cell(i, j).Text = ""
            Next
        Next
        ' An empty alias text still clears the mirror grid above, so Button3 falls back to plain
        ' addresses.
        If T = "" Then
            Return (t1表)
        End If

        t1 = New DataTable
        t1 = tx.GetTab三列("")
        Dim row, w行 As DataRow
        Dim bm As New yonghubaobiao("", "", "", False)
        If t1.Rows.Count > 0 Then
            For i = 0 To t1.Rows.Count - 1
                If t1.Rows(i)("bid") = "单元格别名" Then
                    Dim tx1, tx2, tx3, tx4 As Integer
                    ' The text before the separator gives the row and the text after it gives the
                    ' column. Val turns non-numeric text into 0.
                    tx1 = Val(gllei.ts.GetGangText树杠(t1.Rows(i)("value").ToString, TextSet.TextSet.Gang树杠前后.树杠前))
                    tx2 = Val(gllei.ts.GetGangText树杠(t1.Rows(i)("value").ToString, TextSet.TextSet.Gang树杠前后.树杠后))
                    ' The bounds check guards only the mirror grid. The alias row is still added
                    ' to the table with whatever numbers were parsed.
                    If tx1 > 0 And tx2 > 0 And tx1 < Grid记录别名.Rows And tx2 < Grid记录别名.Cols Then
                        Grid记录别名.Cell(tx1, tx2).Text = t1.Rows(i)("sx").ToString
                    End If
                    w行 = t1表.NewRow
                    w行("别名名称") = t1.Rows(i)("sx").ToString
                    ' Position text is bm.ExcelMode of the column number followed by the row
                    ' number.
                    w行("位置") = bm.ExcelMode(tx2) + Trim(tx1.ToString)
                    t1表.Rows.Add(w行)
                End If
            Next
        End If
        Return (t1表)
    End Function
    Private Sub Grid别名_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid别名.Click

    End Sub

    Private Sub Grid别名_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid别名.DoubleClick
        Button3_Click(Sender, e)
    End Sub

    Private Sub Grid别名_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid别名.GotFocus
        bx活grid = "grid别名"
    End Sub

    Private Sub Grid别名_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid别名.Load

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same as TreeView1_AfterSelect for the personal tree, except nodes whose Name ends in "f" are
    ''' ignored. Grid1 is limited to 100 sub-tables, matching the number given in the help message.
    ''' </summary>
    Private Sub TreeView2_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterSelect

        If TreeView2.SelectedNode Is Nothing Then Exit Sub
        If Mid(TreeView2.SelectedNode.Name, TreeView2.SelectedNode.Name.Length, 1) = "f" Then
            Return
        End If
        bxbiao.showgrid(TreeView2.SelectedNode.Name, Grid1, False, 100, "")
        bjlMbbid = TreeView2.SelectedNode.Name
        BTiaoJian = ""
        gjl记录选择的表的单元格 = ""

    End Sub

    Private Sub 帮助ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 帮助ToolStripMenuItem.Click
        MsgBox("在选择表取数时，一般用到的是一个相对条件概念，所以没有必要显示所有子表，在这里，最多可以显示最近的100张子表。", MsgBoxStyle.Information, "提示")
    End Sub
End Class
