''' <summary>
''' Shows report templates either as a grid of tables shared with the current user (Grid1) or as a
''' folder tree (TreeView1). Picking a template binds its row to TiaoJianGrid条件筛选1, and that
''' control's ShuaXing event fills Grid2 with the template's sub-tables. Double-clicking a sub-table
''' queues Timeropen, which opens it in a new ShowTab stored in bxfrm at index frmshu; closing this
''' form closes every one of them. The summary button checks rights, then stores the template in
''' bMobanRow and bJLm录前模板bid and starts Timer汇总用, which runs HS汇总 into GridShow and moves the
''' controls of a hidden Form透视查询 into SplitContainer2.Panel2. Throughout the form, a tree node
''' whose Name ends in "f" is a folder, and any other node Name is used as a template bid.
''' </summary>
Public Class frm我的报表
  Private bMoBan As New MoBanAndZiBiao
  Private bgset As New SetGrid.SetGrid
  Private gllei As New gl.gl(True)
  ''' <summary>
  ''' Counts the ShowTab windows opened so far and is also the bxfrm slot of the newest one.
  ''' Grid2_DoubleClick increments it before Timeropen_Tick uses it as the index.
  ''' </summary>
  Private frmshu As Integer
  ''' <summary>
  ''' Bounds are 0..10000. Slot 0 is never filled because frmshu is incremented before its first
  ''' use, and slots are not reused while this form stays open.
  ''' </summary>
  Private bxfrm(10000) As ShowTab
  ''' <summary>
  ''' Becomes True only at the end of Load. Until then, the ComboBox1 and RadioButton1 handlers
  ''' ignore the initial values that Load assigns and do not write them back to the user settings.
  ''' </summary>
  Private bQiDong As Boolean = False
  Private bYongHu As New JiBenXinXi.YongHu("")
  Private bGaiXaXiao As Boolean = False
  Private bFileLei As New Class树选
  ''' <summary>
  ''' Condition string taken from the filter control in the last ShuaXing event. It is passed to
  ''' showgrid and later to Form透视查询 so that the summary detail uses the same filter.
  ''' </summary>
  Private bJlNew约束条件for明细 As String = ""

  ''' <summary>
  ''' Template row and bid chosen by ToolStripButton7. HS汇总 and TSshow加入透视 read them after the timer
  ''' tick.
  ''' </summary>
  Private bMobanRow As DataRow
  Private bJLm录前模板bid As String
  Private bjlMRCX默认查询 As String
  Private bCXLei As ChaXun
  Private bForm透视查询 As Form透视查询
    ''' <summary>
    ''' These controls are taken over from Form透视查询 in TSshow加入透视 and repositioned in
    ''' SplitContainer2_Panel2_Paint. They are Nothing until a summary has run.
    ''' </summary>
    Private btslabel2 As System.Windows.Forms.Label
    Private btstextbox1 As System.Windows.Forms.TextBox
    Private TsGrid As FlexCell.Grid
  Private WithEvents bb As New yonghubaobiao(Now.Year, Now.Month, Now.Day, False)
  ''' <summary>
  ''' Prefix text for ToolStripLabel1. It is set when a summary starts and reused on every GridShow
  ''' selection change.
  ''' </summary>
  Private bHZTStext As String
  Private Sub frm我的报表_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' Only slots 1..frmshu can hold windows. Empty slots are skipped, and each window has gts退出时提示
    ' cleared before it is closed and disposed.
    If frmshu > 0 Then
      Dim bfrmshu As Integer
      For bfrmshu = 1 To frmshu
        If bxfrm(bfrmshu) Is Nothing Then Continue For
        bxfrm(bfrmshu).gts退出时提示 = False
        bxfrm(bfrmshu).Close()
        bxfrm(bfrmshu).Dispose()
      Next


    End If

  End Sub

  ''' <summary>
  ''' Template bid and savewhere of the double-clicked sub-table. They are filled in
  ''' Grid2_DoubleClick and consumed by Timeropen_Tick.
  ''' </summary>
  Private bxMBH As String = ""
  Private BXTJ As String = ""

  Private Sub frm我的报表_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    G_JL上次主表bid = ""
    G_JL上次条件 = ""
    Grid2.Rows = 1

    ' Fills Grid1 with the tables shared with the user. If ToolStripButton8 is already visible, it
    ' reloads the tree instead.
    Call ToolStripButton1_Click(sender, e)
    Grid2.Locked = True
    Grid2.ExtendLastCol = True
    Grid2.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    Grid2.MultiSelect = False
    Grid2.Column(0).Visible = False
    Grid1.Column(0).Visible = False
    RadioButton1.Left = Label2.Left + Label2.Width + 10
    RadioButton2.Left = RadioButton1.Left + RadioButton1.Width + 10
    RadioButton1.Top = Label2.Top
    RadioButton2.Top = Label2.Top
    ComboBox1.Top = Label2.Top - 2
    ComboBox1.Left = RadioButton2.Left + RadioButton2.Width + 10

    Call frm我的报表_Resize(sender, e)
    ' Maps the stored row limit to a combo index: 50→0, 100→1, 200→2, 500→3 and 0→4. This is the
    ' reverse of ComboBox1_SelectedIndexChanged. Any other stored value leaves the index as the
    ' designer set it.
    Dim bshuliang As Integer = gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量
    If bshuliang = 0 Then
      ComboBox1.SelectedIndex = 4
    ElseIf bshuliang = 50 Then
      ComboBox1.SelectedIndex = 0
    ElseIf bshuliang = 100 Then
      ComboBox1.SelectedIndex = 1
    ElseIf bshuliang = 200 Then
      ComboBox1.SelectedIndex = 2
    ElseIf bshuliang = 500 Then
      ComboBox1.SelectedIndex = 3
    End If

    If gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "1" Then
      RadioButton1.Checked = True
    Else
      RadioButton2.Checked = True
    End If

    ' Switches between grid mode and tree mode according to ToolStripButton6's current Text.
    ToolStripButton6_Click(sender, e)
    ' Set last, so the combo and radio assignments above are not persisted again.
    bQiDong = True
  End Sub

  Private Sub frm我的报表_MaximizedBoundsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximizedBoundsChanged

  End Sub

  Private Sub frm我的报表_MaximumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged

  End Sub

  ''' <summary>
  ''' Stacks the controls from the top: ToolStrip1, then Panel1, then SplitContainer1, with Label4
  ''' as a status line below. SplitContainer2 covers everything under the toolbar for the summary
  ''' view.
  ''' </summary>
  Private Sub frm我的报表_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Panel1.Top = ToolStrip1.Height
    Panel1.Left = 0
    Panel1.Width = Me.Width

    SplitContainer1.Width = ClientSize.Width
    ' For example, with a client height of 600, a toolbar of 25, Panel1 of 30 and Label4 of 15,
    ' the container gets 600-25-30-15-3 = 527.
    SplitContainer1.Height = ClientSize.Height - ToolStrip1.Height - Panel1.Height - Label4.Height - 3
    SplitContainer1.Top = ToolStrip1.Height + Panel1.Height
    Panel1.Top = ToolStrip1.Height
    SplitContainer1.Left = 0
    Grid1.Height = SplitContainer1.Height
    ComboBox1.Top = Label2.Top - 2
    ComboBox1.Left = RadioButton2.Left + RadioButton2.Width + 10

    Grid1.Top = 1
    Grid2.Top = 1
    Grid2.Height = SplitContainer1.Height
    Grid1.Height = SplitContainer1.Height - 1   '这两句行为了隐藏右边一行的边线
    ' Grid1 was just given the old height minus 1, so growing the container by 1 leaves Grid1 two
    ' pixels short of the panel bottom.
    SplitContainer1.Height = SplitContainer1.Height + 1
    TreeView1.Location = New Point(0, 0)
    TreeView1.Size = Grid1.Size


    TiaoJianGrid条件筛选1.Width = Grid2.Width
    Label3.Top = 0
    Label3.Left = Grid2.Left
    TiaoJianGrid条件筛选1.Top = Label3.Height
    TiaoJianGrid条件筛选1.Left = Grid2.Left

    ' Inside the right panel, Label3 sits at the top, the filter control directly under it, and
    ' Grid2 fills the rest.
    Grid2.Top = TiaoJianGrid条件筛选1.Height + 1 + Label3.Height
    Grid2.Height = SplitContainer1.Height - TiaoJianGrid条件筛选1.Height - 2 - Label3.Height

    Label4.Top = SplitContainer1.Height + SplitContainer1.Top + 1
    Label4.Left = 2


    SplitContainer2.Width = ClientSize.Width
    SplitContainer2.Height = ClientSize.Height - ToolStrip1.Height
    SplitContainer2.Left = 0
    SplitContainer2.Top = ToolStrip1.Height
    GridShow.Height = SplitContainer2.Height
  End Sub

  Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

  End Sub

  Private Sub Grid1_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.RightToLeftChanged

  End Sub

  Private Sub Grid1_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange

    ' Row 0 is the header. Column 0's Tag holds the template bid written by
    ' ToolStripButton1_Click.
    If e.Row > 0 Then
      If Grid1.Visible Then
        Dim bJLRow As DataRow
        bJLRow = bMoBan.GetMoBanRow(Grid1.Cell(e.Row, 0).Tag, "")
        If bJLRow Is Nothing Then
          Exit Sub
        End If

        ' Gives bMoBan the template's quanxian text, the same step that precedes the qx查看表 checks
        ' in Grid2_DoubleClick and the export handler.
        bMoBan.bxt.GText = bJLRow("quanxian").ToString
        TiaoJianGrid条件筛选1.BandDing(bJLRow)

      End If

    End If
  End Sub

  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

    ' ToolStripButton8 is shown only in tree mode (see ToolStripButton6_Click), so in that mode
    ' this button reloads the folder tree rather than the shared grid.
    If ToolStripButton8.Visible Then
      bFileLei.Show我的报表(Me.TreeView1, Me.ImageList2, gllei.gShezhi公设置.G_yonghu)
      Exit Sub

    End If
    Call bgset.setGeShi("编号,模板名称,共享源", "", Grid1, True)   '20091215

    Dim bt As New DataTable
    Grid1.Locked = True
    Grid1.ExtendLastCol = True
    Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    Grid1.MultiSelect = False
    ' A Nothing result ends with a message and closes the form. An empty table just leaves Grid1
    ' with only its header row.
    bt = bMoBan.Get我的报表共享给我的表(gllei.gShezhi公设置.G_yonghu)
    If bt Is Nothing = False Then
      ' One extra row for the header, so data row i of bt lands in grid row i+1.
      Grid1.Rows = bt.Rows.Count + 1
      Call bgset.DataToGridcol(bt, "编号,模板名称,共享源", "bianhao,name,系统名称", Grid1, 0, 1, "bid", "0", False)   '20091215
      Call bgset.AutoFit自动调整列宽(Grid1)

    Else
      MsgBox("您没有报表！", MsgBoxStyle.Information, "提示")
      Me.Close()
    End If

    Me.Text = "我的报表-共享给我的表"

  End Sub

  Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
    ' Only users who hold the named right may open TabSet, which receives the current user as
    ' GeRenMoShi.
    If bYongHu.qx权限单个("我的报表维护", "账套管理员权限设定") = False Then
      MsgBox("你没有""我的报表维护""权限，请向管理员申请权限", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If


    Dim bTabSet As New TabSet
    bTabSet.GeRenMoShi = gllei.gShezhi公设置.G_yonghu
    bTabSet.ShowDialog()

  End Sub

  Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
    Dim JLbid As String = ""
    ' The selected template comes from Grid1's column 0 Tag in grid mode, or in tree mode from the
    ' selected node's Name if it does not end in "f".
    If Grid1.Visible Then
      If Grid1.Selection.FirstRow > 0 Then
        JLbid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
      End If

    ElseIf TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        ' Mid(name, Length, 1) is the last character of the name. "f" marks a folder node, which
        ' cannot be used as a template.
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          JLbid = TreeView1.SelectedNode.Name
        End If
      End If
    End If

    If JLbid = "" Then
      MsgBox("未选择模板表或选择的表无效,请先在左侧选择一个子表的模板表!", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If

    ' Creates a sub-table for the template under the current filter conditions. As with the other
    ' bMoBan and bFileLei calls in this form, an empty return means success and any other text is
    ' shown as an error.
    Dim bjl As String = bMoBan.c创建子表(JLbid, Grid2, TiaoJianGrid条件筛选1.ToTiaoJian条件串)
    If bjl <> "" Then
      MsgBox(bjl, MsgBoxStyle.Information, "提示")

    End If

  End Sub

  Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
    ' Deletes the sub-table in the selected Grid2 row. A non-empty result is reported to the user.
    Dim bjl As String = bMoBan.del子表(Grid2.Cell(Grid2.Selection.FirstRow, 0).Tag, Grid2)
    If bjl <> "" Then
      MsgBox(bjl, MsgBoxStyle.Information, "提示")
    End If

  End Sub


  Private Sub Grid2_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid2.DoubleClick

    ' Row 0 is the header, so only a real sub-table row is handled.
    If Grid2.Selection.FirstRow > 0 Then
      bxMBH = ""
      BXTJ = ""
      Dim bjlRow As DataRow
      ' Two lookups are made: first the sub-table row, then the template row through its mobanbid.
      ' The template's quanxian text decides whether the user may view it.
      bjlRow = bMoBan.Getzibiaorow(Grid2.Cell(Grid2.Selection.FirstRow, 0).Tag)
      If bjlRow Is Nothing = False Then
        bxMBH = bjlRow.Item("mobanbid").ToString
        BXTJ = bjlRow.Item("savewhere").ToString
        bjlRow = bMoBan.GetMoBanRow(bjlRow.Item("mobanbid").ToString, "")
        If bjlRow Is Nothing = False Then
          bMoBan.bxt.GText = bjlRow("quanxian").ToString
          If bMoBan.qx查看表(bjlRow) = False Then
            MsgBox("你没有查看该表的权力", MsgBoxStyle.Information, "提示")
            Exit Sub
          End If

        Else
          MsgBox("表的模板已不存在", MsgBoxStyle.Information, "提示")
          Exit Sub

        End If

      Else
        MsgBox("表已不存在", MsgBoxStyle.Information, "提示")
        Exit Sub
      End If

      ' A sub-table row whose mobanbid is blank is treated as deleted.
      If bxMBH = "" Then
        MsgBox("表不存在，可能已被管理员删除，请重新打开！")
        Exit Sub
      End If

      Try
        ' The counter is incremented before the check. On reaching 10001 it is put back, so frmshu
        ' never goes past bxfrm's upper bound of 10000.
        frmshu = frmshu + 1
        If frmshu > 10000 Then
          MsgBox("不可以再进行打开，最多可以打开10000次，你可以退出本窗口，再打开。", MsgBoxStyle.Information, "提示")
          frmshu = frmshu - 1
          Exit Sub
        End If

        ' Opening is deferred to Timeropen_Tick, which reads bxMBH, BXTJ and frmshu as set here.
        Timeropen.Enabled = True

      Catch ex As Exception
        MsgBox(Err.Description & "  请重试！", MsgBoxStyle.Information, "提示")
      End Try
    End If

  End Sub

  Private Sub Grid2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid2.Load

  End Sub


  Private Sub SplitContainer2_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel2.Paint
    If SplitContainer2.Visible Then
      If TsGrid Is Nothing = False Then
        If TsGrid.Visible Then
          ' The grid starts 50px down and leaves 25px at the bottom for the label and textbox row.
          ' With a panel height of 600 the grid is 525 tall, and btslabel2 lands at 50+525+4 =
          ' 579.
          TsGrid.Height = SplitContainer2.Panel2.ClientSize.Height - 50 - 25
          TsGrid.Top = 50
          TsGrid.Width = SplitContainer2.Panel2.ClientSize.Width

        End If
        If btslabel2 Is Nothing = False Then
          btslabel2.Top = TsGrid.Top + TsGrid.Height + 4
        End If
        If btstextbox1 Is Nothing = False Then
          ' The textbox is placed 1px above the label so the two line up as one row.
          btstextbox1.Top = btslabel2.Top - 1

        End If

      End If

    End If


  End Sub

  Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
    Grid1.Left = 0
    Grid2.Left = 0

    Grid1.Top = 0
    Grid1.Height = SplitContainer1.Height - 1   '这两句行为了隐藏右边一行的边线

    Grid2.Width = SplitContainer1.Panel2.Width
    Grid1.Width = SplitContainer1.Panel1.Width

    ' Label2 starts exactly at the splitter. The radio buttons and ComboBox1 follow it, each 10px
    ' to the right of the previous one.
    Label2.Left = SplitContainer1.Panel1.Width
    RadioButton1.Left = Label2.Left + Label2.Width + 10
    RadioButton2.Left = RadioButton1.Left + RadioButton1.Width + 10
    RadioButton1.Top = Label2.Top
    RadioButton2.Top = Label2.Top

    ComboBox1.Top = Label2.Top - 2
    ComboBox1.Left = RadioButton2.Left + RadioButton2.Width + 10

    ' Repeats the vertical layout from frm我的报表_Resize so Panel2's contents stay stacked after a
    ' container resize.
    SplitContainer1.Height = ClientSize.Height - ToolStrip1.Height - Panel1.Height - Label4.Height - 3
    SplitContainer1.Top = ToolStrip1.Height + Panel1.Height
    Panel1.Top = ToolStrip1.Height
    Grid1.Left = 0
    Grid2.Left = 0
    Grid1.Top = 0

    TiaoJianGrid条件筛选1.Width = Grid2.Width
    Label3.Top = 0
    Label3.Left = Grid2.Left
    TiaoJianGrid条件筛选1.Top = Label3.Height
    TiaoJianGrid条件筛选1.Left = Grid2.Left

    Grid2.Top = TiaoJianGrid条件筛选1.Height + 1 + Label3.Height
    Grid2.Height = SplitContainer1.Height - TiaoJianGrid条件筛选1.Height - 2 - Label3.Height

    Label4.Top = SplitContainer1.Height + SplitContainer1.Top + 1
    Label4.Left = 2


  End Sub

  Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
    ' Both layout passes are run, because moving the splitter changes the panel widths that each
    ' of them reads.
    Call frm我的报表_Resize(sender, e)
    Call SplitContainer1_Resize(sender, e)
  End Sub

  Private Sub SplitContainer2_Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel1.Paint
    ' GridShow always fills the whole left summary panel.
    GridShow.Location = New Point(0, 0)
    GridShow.Size = SplitContainer2.Panel1.ClientSize

  End Sub

  Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
    Dim JLbid As String = ""

    ' Unlike ToolStripButton3, the tree is checked even after the grid, so a visible tree's
    ' selection wins.
    If Grid1.Visible Then
      If Grid1.Selection.FirstRow > 0 Then
        JLbid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
      End If
    End If

    Dim ba As form查询选择
    If TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          JLbid = TreeView1.SelectedNode.Name
        End If
      End If

    End If

    If JLbid = "" Then
      MsgBox("没有选择要查询的模板表", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If


    ' The template must pass qx打开查询 before form查询选择 is shown modally for it.
    If bMoBan.qx打开查询(bMoBan.GetMoBanRow(JLbid, "")) = True Then
      ba = New form查询选择(JLbid)
      ba.ShowDialog()
    Else
      MsgBox("你没有权限进行此操作", MsgBoxStyle.Exclamation, "提示")
    End If

  End Sub

  Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
    ' Ignored during Load, so that only real user choices are saved.
    If bQiDong Then
      Dim bi子表显示数量 As Integer
      ' Index 4 stores 0. Load maps a stored 0 back to index 4.
      Select Case ComboBox1.SelectedIndex
        Case 0 : bi子表显示数量 = 50
        Case 1 : bi子表显示数量 = 100
        Case 2 : bi子表显示数量 = 200
        Case 3 : bi子表显示数量 = 500
        Case 4 : bi子表显示数量 = 0
      End Select
      ' The value is persisted for the user, then copied into the in-memory setting and applied
      ' with SetG_Shezhi赋值设置. The next ShuaXing passes it to showgrid as the row limit.
      bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "网络报表中子表显示的行数", "", bi子表显示数量.ToString, "", 0, "", "")

      gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量 = bi子表显示数量
      gllei.SetG_Shezhi赋值设置()
    End If

  End Sub

  Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
    ' RadioButton1 stores "1" and the other choice stores "0". Timeropen_Tick reads
    ' RadioButton1.Checked directly when it sets Gqd启动计算方法为单表.
    If bQiDong Then
      If RadioButton1.Checked Then
        gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "1"
        bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "子表打开时的执行方法", "", "1", "", 0, "", "")
      Else
        gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "0"
        bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "子表打开时的执行方法", "", "0", "", 0, "", "")
      End If

      gllei.SetG_Shezhi赋值设置()
    End If
  End Sub

  Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
    ' This local shadows the field of the same name, so toggling modes never changes the template
    ' that the summary uses.
    Dim bJLm录前模板bid As String

    ' The button's Text doubles as the mode flag. "报表组" means grid mode is showing, so a click
    ' switches to the tree and relabels the button.
    If ToolStripButton6.Text = "报表组" Then
      ToolStripButton6.Text = "共享给我的表"
      ToolStripDropDownButton1.Visible = True
      ToolStripButton8.Visible = True
      ToolStripButton9.Visible = True
      Grid1.Visible = False
      TreeView1.Visible = True
      Me.Text = "我的报表"
    Else
      ToolStripButton6.Text = "报表组"
      ToolStripDropDownButton1.Visible = False
      ToolStripButton8.Visible = False
      ToolStripButton9.Visible = False
      Grid1.Visible = True
      TreeView1.Visible = False

    End If

    If TreeView1.Visible Then
      ' The tree is loaded only the first time tree mode is shown with no nodes. After that it
      ' keeps its nodes until the refresh menu is used.
      If TreeView1.Nodes.Count = 0 Then
        Call 刷新ToolStripMenuItem_Click(sender, e)
      End If
    End If

    bJLm录前模板bid = ""
    If Grid1.Visible Then
      If Grid1.Selection.FirstRow > 0 Then

        bJLm录前模板bid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
      End If
    ElseIf TreeView1.Visible Then

      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          bJLm录前模板bid = TreeView1.SelectedNode.Name
        End If
      End If
    End If


    ' With no template selected, Grid2 is cut back to its header and a usage hint is shown.
    ' Otherwise the filter control is rebound to that template.
    If bJLm录前模板bid = "" Then
      Grid2.Rows = 1
      Label4.Text = " 在窗口左侧选择要填报的报表模板，在右边，选择子表，在子表上面的表格中，可以进行对子表条件的筛选。"


    Else

#Region "tiaojiango"
      Dim bJLRow As DataRow
      bJLRow = bMoBan.GetMoBanRow(bJLm录前模板bid, "")
      If bJLRow Is Nothing Then
        Exit Sub
      End If

      TiaoJianGrid条件筛选1.BandDing(bJLRow)



#End Region
    End If


  End Sub

  Private Sub 新建文件夹ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新建文件夹ToolStripMenuItem.Click
    ' Creating a folder from the menu does the same as the drop-down button: the new folder goes
    ' under the selected node.
    Call ToolStripDropDownButton1_Click(sender, e)
  End Sub

  Private Sub 刷新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新ToolStripMenuItem.Click
    ' Rebuilds the whole tree for the current user.
    bFileLei.Show我的报表(Me.TreeView1, Me.ImageList2, gllei.gShezhi公设置.G_yonghu)
  End Sub

  Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
    ' Drag coordinates are in screen space, so they are converted before the hit test.
    Dim pos As Point = TreeView1.PointToClient(New Point(e.X, e.Y))
    Dim targetNode As TreeNode = TreeView1.GetNodeAt(pos)

    ' ItemDrag passes the dragged TreeNode as the data object, so it can be read back by type
    ' here.
    Dim sourceNode As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)

    Dim bSru As String
    Dim bTSru As String
    If targetNode Is Nothing Then
      Exit Sub
    End If

    ' Refuses to drop a node onto itself or into its own subtree, which would otherwise detach it
    ' into a cycle.
    If sourceNode.Equals(targetNode) OrElse ContainsNode(sourceNode, targetNode) Then
      Exit Sub
    End If

    ' Only folders (names ending in "f") can receive a drop.
    If Mid(targetNode.Name, targetNode.Name.Length, 1) = "f" = False Then
      Exit Sub
    End If

    ' A report node is added to the target folder through Editadd增加或减少报表到文件. A folder is
    ' re-parented through edit with the target as its new parent. The tree changes only after the
    ' stored data accepts the move.
    If Mid(sourceNode.Name, sourceNode.Name.Length, 1) <> "f" Then  'ta bu shi  mu lu
      bTSru = bFileLei.Editadd增加或减少报表到文件(targetNode.Name, sourceNode.Name)
      If bTSru <> "" Then
        MsgBox(bTSru, MsgBoxStyle.Exclamation, "提示")
        Exit Sub
      End If
    Else
      bSru = bFileLei.edit(sourceNode.Name, sourceNode.Text, targetNode.Name, "", False)
      If bSru <> "" Then
        MsgBox(bSru, MsgBoxStyle.Exclamation, "提示")
        Exit Sub
      End If
    End If


    ' ItemDrag offers only Move, and DragEnter accepts the allowed effect, so the Move branch is
    ' the one normally taken.
    If e.Effect = DragDropEffects.Move Then
      sourceNode.Remove()
      targetNode.Nodes.Add(sourceNode)
    ElseIf e.Effect = DragDropEffects.Copy Then
      targetNode.Nodes.Add(CType(sourceNode.Clone(), TreeNode))
    End If

    targetNode.Expand()

  End Sub

  ''' <summary>
  ''' Returns True when node1 is an ancestor of node2 by walking up node2's parents. For
  ''' A&gt;B&gt;C, ContainsNode(A, C) checks C.Parent = B, which is not A, then recurses with B,
  ''' whose Parent is A, and returns True.
  ''' </summary>
  Private Function ContainsNode(ByVal node1 As TreeNode, ByVal node2 As TreeNode) As Boolean

    If node2.Parent Is Nothing Then
      Return False
    End If

    If node2.Parent.Equals(node1) Then
      Return True
    End If

    Return ContainsNode(node1, node2.Parent)

  End Function

  Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
    ' Accepts whatever effect the source allows, which is Move from ItemDrag.
    e.Effect = e.AllowedEffect

  End Sub

  Private Sub TreeView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DragLeave


  End Sub

  Private Sub TreeView1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragOver
    Dim bPo As Point = TreeView1.PointToClient(New Point(e.X, e.Y))
    ' Selecting the node under the cursor highlights the drop target. It also raises AfterSelect,
    ' which binds the filter whenever that node is a template.
    TreeView1.SelectedNode = TreeView1.GetNodeAt(bPo)
  End Sub

  Private Sub TreeView1_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TreeView1.DrawNode

  End Sub

  Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
    ' Only a left-button drag starts a move.
    If e.Button = MouseButtons.Left Then
      DoDragDrop(e.Item, DragDropEffects.Move)
    End If

  End Sub

  Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click
    Dim afun As New frmshuru新文件夹名
    Dim Tsbid As String = ""
    ' The new folder's parent is the selected node's Name. An empty Tsbid, when nothing is
    ' selected, is passed as the parent.
    If TreeView1.SelectedNode Is Nothing = False Then
      Tsbid = TreeView1.SelectedNode.Name
    End If

    afun.ShowDialog()
    ' G_yes is true only when the dialog was confirmed. TextBox1 is the folder name, and TextBox2
    ' is the value that ToolStripButton8 loads from JianShu.
    If afun.G_yes Then
      Dim myErr As String
      myErr = bFileLei.NewAdd(afun.TextBox1.Text, Tsbid, afun.TextBox2.Text, "", TreeView1)
      If myErr <> "" Then
        MsgBox(myErr, MsgBoxStyle.Exclamation, "提示")
      End If
    End If

  End Sub

  Private Sub 在根目录新建ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在根目录新建ToolStripMenuItem.Click
    Dim afun As New frmshuru新文件夹名
    ' An always-empty parent bid, unlike ToolStripDropDownButton1_Click, which uses the selection.
    Dim tsbid As String = ""
    afun.ShowDialog()
    If afun.G_yes Then
      Dim myErr As String
      myErr = bFileLei.NewAdd(afun.TextBox1.Text, tsbid, afun.TextBox2.Text, "", TreeView1)
      If myErr <> "" Then
        MsgBox(myErr, MsgBoxStyle.Exclamation, "提示")
      End If
    End If
  End Sub


  Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    ' For template nodes, the filter is bound and the permission text is set. Folder nodes, or no
    ' selection, clear Grid2 to its header and show the drag hint.
    If TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          Dim bJLRow As DataRow
          bJLRow = bMoBan.GetMoBanRow(TreeView1.SelectedNode.Name, "")
          If bJLRow Is Nothing Then
            MsgBox("要查看的模板表可能已被别人删除，请刷新！", MsgBoxStyle.Information, "提示")
            Exit Sub
          End If


#Region "tiaojiango"

          TiaoJianGrid条件筛选1.BandDing(bJLRow)

          bMoBan.bxt.GText = bJLRow("quanxian").ToString
#End Region
        Else
          Grid2.Rows = 1
          Label4.Text = " 提示：可以用鼠标拖动模板表或文件夹到另外的文件夹，以方便报表的管理。"
        End If
      Else
        Grid2.Rows = 1
        Label4.Text = " 提示：可以用鼠标拖动模板表或文件夹到另外的文件夹，以方便报表的管理。"
      End If

    End If

  End Sub

  Private Sub TiaoJianGrid条件筛选1_ShuaXing(ByVal sender As TiaoJian条件选择For分汇总, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.ShuaXing
    ' Resolves the template and its display text from whichever list is visible. Grid1's column 2
    ' text is used as the display text.
    Dim JLbid As String = ""
    Dim jlText As String = ""
    If Grid1.Visible Then
      If Grid1.Selection.FirstRow > 0 Then
        JLbid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
        jlText = Grid1.Cell(Grid1.Selection.FirstRow, 2).Text
      End If

    ElseIf TreeView1.Visible Then


      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          JLbid = TreeView1.SelectedNode.Name
          jlText = TreeView1.SelectedNode.Text
        End If
      End If

    End If

    ' Saved so that a later summary can pass the same conditions to Form透视查询.
    bJlNew约束条件for明细 = sender.GetTiaoJian条件串

    ' Refills Grid2 with the template's sub-tables that match the conditions, limited by the
    ' user's row-count setting.
    bMoBan.showgrid(JLbid, Grid2, False, gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量, bJlNew约束条件for明细)
    ' The count excludes the header. For example, Rows = 21 shows "20 张表".
    Label4.Text = jlText & ", 显示" & (Grid2.Rows - 1) & " 张表。"
    ' Timer1 re-stacks Grid2 under the filter control after this event returns, using the
    ' control's height at that later moment.
    Timer1.Enabled = True


  End Sub

  Private Sub 删除文件夹ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除文件夹ToolStripMenuItem.Click
    ' Same action as the toolbar delete button.
    Call ToolStripButton9_Click(sender, e)

  End Sub

  Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
    If TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        ' Only folders can be deleted here. Template nodes are refused.
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          MsgBox("报表不可以进行直接删除", MsgBoxStyle.Exclamation, "提示")
        Else

          Dim bjl As String
          bjl = bFileLei.Delfile文件夹(TreeView1.SelectedNode.Name)
          If bjl <> "" Then
            MsgBox(bjl, MsgBoxStyle.Exclamation, "提示")
          Else
            ' A folder with no children (LastNode is Nothing) is simply removed. Otherwise the
            ' node is first passed with the tree to Nod指定节点加入tree的根, then removed.
            If TreeView1.SelectedNode.LastNode Is Nothing Then
              TreeView1.SelectedNode.Remove()
            Else
              bFileLei.Nod指定节点加入tree的根(TreeView1.SelectedNode, TreeView1)
              TreeView1.SelectedNode.Remove()
            End If
          End If
        End If

      End If

    End If

  End Sub

  Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
    If TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          MsgBox("报表不可以修改", MsgBoxStyle.Exclamation, "提示")
        Else
          ' The stored folder row supplies JianShu for the dialog and shangjibid, so edit keeps
          ' the parent unchanged while renaming.
          Dim bJLRow As DataRow = bFileLei.GetRRowForBid(TreeView1.SelectedNode.Name)
          If bJLRow Is Nothing Then
            MsgBox("要修改的文件夹已不存在,请刷新", MsgBoxStyle.Information, "提示")
            Exit Sub
          End If
          Dim bfrm As New frmshuru新文件夹名
          bfrm.TextBox1.Text = TreeView1.SelectedNode.Text
          bfrm.TextBox2.Text = bJLRow("JianShu").ToString
          bfrm.ShowDialog()
          If bfrm.G_yes Then
            Dim sjl As String
            ' True as the last argument separates this rename from the drag re-parent in
            ' TreeView1_DragDrop, which passes False.
            sjl = bFileLei.edit(TreeView1.SelectedNode.Name, bfrm.TextBox1.Text, bJLRow("shangjibid").ToString, bfrm.TextBox2.Text, True)
            If sjl <> "" Then
              MsgBox(sjl, MsgBoxStyle.Exclamation, "提示")
              Exit Sub
            End If
            TreeView1.SelectedNode.Text = bfrm.TextBox1.Text

          End If
        End If


      End If

    End If

  End Sub

  Private Sub 改为根目录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 改为根目录ToolStripMenuItem.Click

  End Sub

  Private Sub ContextMenu筛选_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenu筛选.Opening

  End Sub

  Private Sub Timeropen_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timeropen.Tick
    ' Disabled first so each double-click opens exactly one window.
    Timeropen.Enabled = False

    Me.UseWaitCursor = True

    ' Lets the wait cursor appear before the possibly slow ShowTab construction.
    Application.DoEvents()

    ' Stored in the slot reserved by Grid2_DoubleClick, so FormClosed can close it later.
    bxfrm(frmshu) = New ShowTab(bxMBH, BXTJ, "", "")

    If RadioButton1.Checked Then
      bxfrm(frmshu).Gqd启动计算方法为单表 = True

    Else
      bxfrm(frmshu).Gqd启动计算方法为单表 = False
    End If


    bxfrm(frmshu).Show()

    Me.UseWaitCursor = False

  End Sub

  Private Sub 导出为EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为EToolStripMenuItem.Click
    Dim bSaveWhere As String
    Dim bTab As FlexCell.Grid
    Dim bjlmobanid As String
    Dim bjlRow As DataRow
    Dim bname As String
    Dim bJL状态 As String
    bJL状态 = ""
    bjlRow = Nothing
    ' Uses the sub-table in Grid2's selected row.
    bjlRow = bMoBan.Getzibiaorow(Grid2.Cell(Grid2.Selection.FirstRow, 0).Tag)

    If bjlRow Is Nothing = False Then
      bjlmobanid = bjlRow.Item("mobanbid").ToString
      bSaveWhere = bjlRow.Item("savewhere").ToString

      bJL状态 = bjlRow.Item("ZhuangTai").ToString
      bname = bjlRow.Item("name").ToString
      ' "已完成" passes straight through, "未完成" asks for confirmation and "未写入" aborts. Any other
      ' state continues to the permission check without a prompt.
      If bJL状态 <> "已完成" Then
        If bJL状态 = "未完成" Then
          If MsgBox("报表的状态不是""已完成"",在此模式下导出报表不会进行公式重算，是否继续？", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then
            Exit Sub
          End If

        ElseIf bJL状态 = "未写入" Then
          MsgBox("报表状态为""未写入""，导出操作没有意义！", MsgBoxStyle.Critical, "提示")
          Exit Sub
        End If


      End If

      bjlRow = bMoBan.GetMoBanRow(bjlRow.Item("mobanbid").ToString, "")
      If bjlRow Is Nothing = False Then
        bMoBan.bxt.GText = bjlRow("quanxian").ToString
        If bMoBan.qx查看表(bjlRow) = False Then
          MsgBox("你没有查看该表的权力", MsgBoxStyle.Information, "提示")
          Exit Sub
        End If

      Else
        MsgBox("表的模板已不存在", MsgBoxStyle.Information, "提示")
        Exit Sub

      End If

    Else
      MsgBox("表已不存在", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If

    bTab = New FlexCell.Grid
    Dim bt As String = ""
    ' Loads the sub-table's data into an off-screen grid. A non-empty return is an error message.
    bt = bMoBan.Opensj显示数据打开(bjlmobanid, bSaveWhere, bTab)

    If bt <> "" Then
      MsgBox(bt, MsgBoxStyle.Exclamation, "提示")
      Exit Sub
    End If

    SaveFileDialog1.Filter = "Excel |*.xls"
    SaveFileDialog1.Title = "导出报表 " & bname
    ' Both full-width and ASCII colons become "-" in the suggested file name and the sheet name.
    ' ":" cannot appear in a Windows file name.
    SaveFileDialog1.FileName = bname.Replace("：", "-").Replace(":", "-")
    If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      If SaveFileDialog1.FileName <> "" Then
        bTab.ExportToExcel(SaveFileDialog1.FileName, bname.Replace("：", "-").Replace(":", "-"), False, False)
      End If
    End If

  End Sub

  Private Sub 共享ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 共享ToolStripMenuItem.Click
    If TreeView1.SelectedNode Is Nothing = False Then
      ' Sharing works on single templates only, so folder nodes are refused.
      If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" Then
        MsgBox("系统暂时不支持批量表共享！", MsgBoxStyle.Information, "提示")
        Exit Sub
      End If

      Dim bJLRow As DataRow
      bJLRow = bMoBan.GetMoBanRow(TreeView1.SelectedNode.Name, "")


      If bMoBan.qx可以修改本模板格式(bJLRow) Then '因为 目前只支持管理员权限，所以 以修改格式权限进行
        Dim bp As New frm权限共享
        bp.MobanID = bJLRow("bid").ToString
        bp.ShowDialog()

      Else
        MsgBox("你无没权力对本表进行共享操作", MsgBoxStyle.Information, "提示")
      End If

    End If

  End Sub

  Private Sub 全部导ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全部导ToolStripMenuItem.Click
    ' More than 50 grid rows means at least 50 sub-tables, so the user is asked to confirm first.
    If Grid2.Rows > 50 Then
      If MsgBox("要导出的数据内容比较多，可以会长时间不响应，是否继续？", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then
        Exit Sub
      End If
    End If
    Me.UseWaitCursor = True


    Label4.Text = "正在进行报表导出，请稍后！"
    Application.DoEvents()

    ' The export runs in TimerDaochu_Tick, after the status text and wait cursor have had a chance
    ' to paint.
    TimerDaochu.Enabled = True  '在此关闭后面为开启命令不行。



  End Sub

  Private Sub TimerDaochu_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDaochu.Tick
    ' One-shot: the timer is disabled before the work starts.
    TimerDaochu.Enabled = False
    Dim bJLbid As String
    bJLbid = ""
    If Grid2.Rows > 1 Then
      Dim bhang As Integer
      ' Joins the column 0 Tags of every data row with commas. Tags "x" and "y" give "x,y".
      For bhang = 1 To Grid2.Rows - 1
        If bJLbid = "" Then
          bJLbid = Grid2.Cell(bhang, 0).Tag
        Else
          bJLbid = bJLbid & "," & Grid2.Cell(bhang, 0).Tag
        End If
      Next
    End If

    ' A grid with only its header produces an empty list, and the export stops there.
    If bJLbid = "" Then
      Me.UseWaitCursor = False
      Label4.Text = "无查询子表内容"
      Exit Sub
    End If

    Dim bLogString As String
    Dim bjlSing As String
    bLogString = ""
    Try

      ' A non-empty return is shown as the export log in frm帮助显示. An exception instead resets the
      ' cursor and sets an error status.
      bjlSing = bMoBan.PiLiang批量导出同一模板的子表(bJLbid, True, bLogString)

      Me.UseWaitCursor = False
      Label4.Text = "报表导出完成"
      If bjlSing <> "" Then
        Dim bfm As New frm帮助显示

        bfm.TextBox1.Text = bjlSing

        bfm.Text = "导出日志"

        bfm.ShowDialog()
      End If

    Catch ex As Exception
      MsgBox("导出时出错！ " & Err.Description, MsgBoxStyle.Critical, "提示")
      Me.UseWaitCursor = False
      Label4.Text = "报表导出时出错"

    End Try


  End Sub

  Private Sub TiaoJianGrid条件筛选1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.Load

  End Sub

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' One-shot re-layout requested by the ShuaXing handler. It uses the same formula as the Resize
    ' handlers.
    Timer1.Enabled = False
    Grid2.Top = TiaoJianGrid条件筛选1.Height + 1 + Label3.Height
    Grid2.Height = SplitContainer1.Height - TiaoJianGrid条件筛选1.Height - 2 - Label3.Height
  End Sub

  Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
    Dim JLbid As String = ""
    ' Template selection follows the same order as ToolStripButton5_Click: the grid first, then a
    ' visible tree overrides it.
    If Grid1.Visible Then
      If Grid1.Selection.FirstRow > 0 Then
        JLbid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
      End If
    End If

    If TreeView1.Visible Then
      If TreeView1.SelectedNode Is Nothing = False Then
        If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" = False Then
          JLbid = TreeView1.SelectedNode.Name
        End If
      End If

    End If

    If JLbid = "" Then
      MsgBox("没有选择要查询的模板表", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If

    bJLm录前模板bid = JLbid
    ' Stored in the fields because Timer汇总用_Tick runs later and reads them through HS汇总 and
    ' TSshow加入透视.
    bMobanRow = bMoBan.GetMoBanRow(bJLm录前模板bid, "")
    If bMobanRow Is Nothing Then
      MsgBox("模板表已不存在，请刷新后再进行操作！", MsgBoxStyle.Critical, "提示")
      bJLm录前模板bid = ""
    Else
      If bMoBan.qx打开查询(bMobanRow) Then
        bCXLei = New ChaXun

        ' More than 60 grid rows means at least 60 sub-tables, and the user must explicitly agree
        ' to go on.
        If Grid2.Rows > 60 Then
          If MsgBox("要汇总的内容太多(" & Str(Val(Grid2.Rows - 1)) & "张表)," & "系统可能无法完成计算，如要强行计算，本系统可能会出错退出。是否强行计算？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "数据较多提示") = MsgBoxResult.No Then
            Exit Sub
          End If

          Label4.Text = "正在强行计算，也许会出错或等待比较长的时间。共" & Grid2.Rows - 1 & " 张表"

        Else
          Label4.Text = "正在进行汇总" & Grid2.Rows - 1 & " 张表"

        End If
        ' For example, with 12 sub-tables this becomes "12 张表汇总  表名：" followed by the template
        ' name.
        bHZTStext = (Grid2.Rows - 1) & " 张表汇总  表名：" & bMobanRow("name").ToString
        Me.UseWaitCursor = True

        ' The work itself runs in Timer汇总用_Tick, once the wait cursor and status are visible.
        Timer汇总用.Enabled = True
        Exit Sub
      Else
        ' With no query right, the stored bid is cleared and execution falls through to the
        ' message below. A missing template skips that message.
        bJLm录前模板bid = ""
      End If
      MsgBox("你没有权限进行此操作", MsgBoxStyle.Exclamation, "提示")

    End If
  End Sub


  Private Sub Timer汇总用_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer汇总用.Tick

    ' One-shot, as with the other deferred timers.
    Timer汇总用.Enabled = False

    Try
      ' Only on success is the detail view built and GridShow locked. ToolStrip2 then replaces
      ' ToolStrip1, and ToolStripButton10_Click reverses the swap.
      If HS汇总() Then
        GridShow.BackColorBkg = Color.White
        Call TSshow加入透视(sender, e)

        GridShow.Locked = True

        ToolStrip1.Visible = False
        ToolStrip2.Visible = True


      End If
      Me.UseWaitCursor = False
    Catch ex As Exception

      MsgBox("出错 " & Err.Description, MsgBoxStyle.Critical, "汇总时出错提示")
      Me.UseWaitCursor = False
    End Try

  End Sub

  Public Function HS汇总() As Boolean
    ' Rows = 1 means Grid2 holds only its header, so there is nothing to summarise.
    If Grid2.Rows = 1 Then
      HS汇总 = False
      Label4.Text = "无查询子表内容"
      Me.UseWaitCursor = False
      Exit Function
    End If
    ' True is the default result. Every failure path below sets it back to False.
    HS汇总 = True

    ' The template must have a default summary query. Its bid is then used to read the query's
    ' settings row.
    bjlMRCX默认查询 = bCXLei.GetMoRen默认汇总查询bid(bJLm录前模板bid)
    If bjlMRCX默认查询 = "" Then
      MsgBox("没有默认查询", MsgBoxStyle.Information, "提示")
      HS汇总 = False
      Label4.Text = "未指定查询,请先在查询设置中进行设置"
      Exit Function
    End If

    If bJLm录前模板bid <> "" And bjlMRCX默认查询 <> "" Then
      SplitContainer2.BringToFront()
      ' The query object is bound to the template before its settings row is looked up through
      ' bty.
      bCXLei.oneBangDingForMoBanBid(bJLm录前模板bid)
      Dim bjlCX基础Row As DataRow
      bjlCX基础Row = bCXLei.bty.GetRowForBid(bjlMRCX默认查询)

      If bjlCX基础Row Is Nothing Then
        MsgBox("查询不存在！", MsgBoxStyle.Information, "提示")
        HS汇总 = False
        Exit Function
      End If

      GridShow.Rows = 1
      Dim bjl子表bidString As String = ""

      If Grid2.Rows > 1 Then
        Dim bhang As Integer
        bjl子表bidString = ""

        ' The same comma-joined list of sub-table bids that TimerDaochu_Tick builds.
        For bhang = 1 To Grid2.Rows - 1
          If bjl子表bidString = "" Then
            bjl子表bidString = Grid2.Cell(bhang, 0).Tag
          Else
            bjl子表bidString = bjl子表bidString & "," & Grid2.Cell(bhang, 0).Tag
          End If
        Next
      End If

      If bjl子表bidString = "" Then
        HS汇总 = False
        MsgBox("没有内容！")
        Exit Function
      End If


      ' Settings come from the query row: fanwei, the method from lei via GetFanLei, and gudingrow
      ' as an integer (Val of "" gives 0). Xiaoji and HeTonglei become flags when non-zero. The
      ' sub-table list restricts the summary to Grid2's tables.
      bCXLei.GetHuiZongTab汇总(bjlMRCX默认查询, bJLm录前模板bid, bjlCX基础Row("fanwei").ToString, GetFanLei(bjlCX基础Row("lei").ToString), GridShow, CInt(Val(bjlCX基础Row("gudingrow").ToString)), bjlCX基础Row("xiaojifanwei").ToString, ChaXun.chaxue方法.z子表选择, Val(bjlCX基础Row("Xiaoji").ToString) <> 0, Val(bjlCX基础Row("HeTonglei").ToString) <> 0, bjlCX基础Row("morenxuanxiang").ToString, True, bjlCX基础Row("KongHangFanWei").ToString, bjl子表bidString)

      ' The summary panel is shown only when rows beyond the header come back. The function still
      ' returns True when none do.
      If GridShow.Rows > 1 Then
        Label4.Text = "查询方法：" & bjlCX基础Row("lei").ToString
        SplitContainer2.Visible = True
      End If
    End If

  End Function

  ''' <summary>
  ''' "汇总" and "追加" map to their methods. Any other text leaves the return value at the enum's zero
  ''' value.
  ''' </summary>
  Private Function GetFanLei(ByVal T As String) As ChaXun.fangfa汇总
    If T = "汇总" Then
      GetFanLei = ChaXun.fangfa汇总.jh汇总汇总
    ElseIf T = "追加" Then
      GetFanLei = ChaXun.fangfa汇总.zj追加汇总
    Else

    End If

  End Function


  Private Sub TSshow加入透视(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Controls are disposed from the last index down, because disposing a control removes it from
    ' this collection.
    For bc As Integer = Me.SplitContainer2.Panel2.Controls.Count - 1 To 0 Step -1
      Me.SplitContainer2.Panel2.Controls(bc).Dispose()
    Next
    ' Cleared so the Paint handler skips the old controls until the new ones are found.
    TsGrid = Nothing
    btslabel2 = Nothing
    btstextbox1 = Nothing
    Me.SplitContainer2.Panel2.Controls.Clear()

    bForm透视查询 = New Form透视查询(bMobanRow, "a1", bJlNew约束条件for明细)
    bForm透视查询.Visible = False

    ' The form must be shown, then hidden, before Button1_Click runs to build its results.
    bForm透视查询.Show()
    bForm透视查询.Visible = False
    bForm透视查询.Button1_Click(sender, e)

    Dim bi As Integer = bForm透视查询.Controls.Count - 1
    ' Each pass takes Controls(0). Adding it to Panel2 removes it from the form, because a control
    ' has only one parent, so the loop ends once the form is empty.
    While bForm透视查询.Controls.Count > 0
      If bForm透视查询.Controls(0).Name = "Grid1" Then
        TsGrid = bForm透视查询.Controls(0)
      End If
      If bForm透视查询.Controls(0).Name = "Label2" Then
        btslabel2 = bForm透视查询.Controls(0)
      End If
      If bForm透视查询.Controls(0).Name = "TextBox1" Then
        btstextbox1 = bForm透视查询.Controls(0)
      End If

      If bForm透视查询.Controls(0).Name = "HScrollBar1" Then     '汇总时不显示滚动条
        bForm透视查询.Controls(0).Visible = False
      End If
      If bForm透视查询.Controls(0).Name = "Label3" Then     '允许排序提示不显示
        bForm透视查询.Controls(0).Visible = False
      End If
      Me.SplitContainer2.Panel2.Controls.Add(bForm透视查询.Controls(0))
    End While
    ' Closed after its controls have moved. The reference stays for GridShow_RowColChange.
    bForm透视查询.Close()
    If TsGrid Is Nothing = False Then
      TsGrid.BackColorBkg = Color.White

    End If

  End Sub



  Private Sub GridShow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridShow.Load

  End Sub

  Private Sub GridShow_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles GridShow.RowColChange
    If bForm透视查询 Is Nothing = False Then
      ' Appends the row number to bb.ExcelMode(e.Col) and passes the resulting cell address to the
      ' detail form.
      bForm透视查询.ShowGe显示(bb.ExcelMode(e.Col) & Trim(e.Row.ToString))

    End If
  End Sub

  Private Sub 导出为ExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出为ExcelToolStripMenuItem.Click
    GridShow.ExportToExcel("", False, False)
  End Sub

  Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
    SplitContainer2.Visible = False
    ToolStrip2.Visible = False
    ToolStrip1.Visible = True
  End Sub

  Private Sub GridShow_SelChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.SelChangeEventArgs) Handles GridShow.SelChange
    Try
      ' Shows the sum of the selected cells after the summary title. A failing calculation falls
      ' back to a fixed message.
      ToolStripLabel1.Text = bHZTStext & "  " & bgset.GetSel合计或计数(GridShow, SetGrid.SetGrid.fh计算返回.hj合计)
    Catch ex As Exception
      ToolStripLabel1.Text = bHZTStext & "  " & "数值无效或太大"

    End Try

  End Sub

  Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
    GridShow.ExportToExcel("", False, False)
  End Sub

  Private Sub 操作人员姓名同步ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 操作人员姓名同步ToolStripMenuItem.Click
    ' Rewrites XiuGairenName in every sub-table row of the current zhangtao from the user names
    ' looked up by XiuGaiRenBid.
    If MsgBox("将要报子表中，操作人员名称与用户设置中不同的改为相同，是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
      Dim bt As New DataTable
      Dim ta As New JiBenXinXi.YongHu(gllei.gShezhi公设置.G_zhangTao)
      Dim da As New SqlClient.SqlDataAdapter("select id,bid,XiuGaiRenBid,XiuGairenName from BaoBiaoZiBiao where zhangtao=@zhangtao", Conn)
      da.SelectCommand.Parameters.AddWithValue("@zhangtao", gllei.gShezhi公设置.G_zhangTao)
      ' SqlCommandBuilder derives the update command from the select, which needs a key or unique
      ' column among the selected columns.
      Dim cb As New SqlClient.SqlCommandBuilder(da)

      Try
      ' The Finally block closes Conn on every exit, including the Exit Sub for an empty table.
      If Conn.State = ConnectionState.Closed Then
        Conn.Open()
      End If
      da.Fill(bt)

      If bt.Rows.Count = 0 Then
        MsgBox("没有要修改的内容", MsgBoxStyle.Information, "提示")
        Exit Sub
      End If

      Dim bi As Integer
      For bi = 0 To bt.Rows.Count - 1
        Dim Tsname As String = ""
        ' Rows whose bid gives an empty name keep their old value. da.Update sends only rows that
        ' were actually changed.
        Tsname = ta.GetNameforBid(bt.Rows(bi).Item("XiuGaiRenBid").ToString)
        If Tsname <> "" Then
          bt.Rows(bi).Item("XiuGairenName") = Tsname
        End If
      Next
      If Conn.State = ConnectionState.Closed Then
        Conn.Open()
      End If
      da.Update(bt)
      Finally
        Conn.Close()
      End Try

      MsgBox("修改完成")

    End If

  End Sub

  Private Sub 模板说明ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 模板说明ToolStripMenuItem.Click
    If TreeView1.SelectedNode Is Nothing Then
      Exit Sub

    End If
    ' Folder nodes are refused, so only a single template's description can be viewed or edited.
    If Mid(TreeView1.SelectedNode.Name, TreeView1.SelectedNode.Name.Length, 1) = "f" Then
      MsgBox("系统暂时不支持批量表设置及查看！", MsgBoxStyle.Information, "提示")
      Exit Sub
    End If
    Dim bJLRow As DataRow
    ' Only the listed columns are requested, which covers bid, Shuoming and name as used below.
    bJLRow = bMoBan.GetMoBanRow(TreeView1.SelectedNode.Name, "bid,Shuoming,mobanname,xitong,bianhao,name")
    Dim Tsfm As New MoBan模板说明
    Try
      ' Users without format-edit rights get a read-only text box and a disabled save button.
      If bMoBan.qx可以修改本模板格式(bJLRow) = False Then
        Tsfm.ToolStripButton1.Enabled = False
        Tsfm.TextBox1.ReadOnly = True

      End If
      ' Tag carries the template bid for the description dialog.
      Tsfm.Tag = bJLRow("bid").ToString
      Tsfm.TextBox1.Text = bJLRow("Shuoming").ToString
      Tsfm.Text = "表填报说明-" & bJLRow("name").ToString
      Tsfm.ShowDialog()

    Catch ex As Exception
      MsgBox("出错，不可以查看，请联系管理员！" & Err.Description, MsgBoxStyle.Exclamation, "提示出错")
    End Try

  End Sub
End Class
