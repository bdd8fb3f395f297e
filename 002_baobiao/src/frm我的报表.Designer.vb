<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm我的报表
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm我的报表))
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
    Me.在根目录新建ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
    Me.TreeView1 = New System.Windows.Forms.TreeView()
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.新建文件夹ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.刷新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.删除文件夹ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.改为根目录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
    Me.共享ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.模板说明ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
    Me.Grid1 = New FlexCell.Grid()
    Me.TiaoJianGrid条件筛选1 = New baobiao.TiaoJianGrid条件筛选()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Grid2 = New FlexCell.Grid()
    Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.导出为EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.全部导ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.操作人员姓名同步ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ContextMenu筛选 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.清除条件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.RadioButton2 = New System.Windows.Forms.RadioButton()
    Me.RadioButton1 = New System.Windows.Forms.RadioButton()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Timeropen = New System.Windows.Forms.Timer(Me.components)
    Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
    Me.TimerDaochu = New System.Windows.Forms.Timer(Me.components)
    Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
    Me.GridShow = New FlexCell.Grid()
    Me.ContextMenuStrip汇总表导出 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.导出为ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Timer汇总用 = New System.Windows.Forms.Timer(Me.components)
    Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
    Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.ToolStrip1.SuspendLayout()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    Me.ContextMenuStrip1.SuspendLayout()
    Me.ContextMenuStrip2.SuspendLayout()
    Me.ContextMenu筛选.SuspendLayout()
    Me.SplitContainer2.Panel1.SuspendLayout()
    Me.SplitContainer2.SuspendLayout()
    Me.ContextMenuStrip汇总表导出.SuspendLayout()
    Me.ToolStrip2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripDropDownButton1, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton7})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(885, 25)
    Me.ToolStrip1.TabIndex = 3
    '
    'ToolStripButton1
    '
    Me.ToolStripButton1.Image = My.Resources.Resources.AccessRefreshAllLists
    Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton1.Name = "ToolStripButton1"
    Me.ToolStripButton1.Size = New System.Drawing.Size(49, 22)
    Me.ToolStripButton1.Text = "刷新"
    '
    'ToolStripButton2
    '
    Me.ToolStripButton2.Image = My.Resources.Resources.ControlToolboxOutlook
    Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton2.Name = "ToolStripButton2"
    Me.ToolStripButton2.Size = New System.Drawing.Size(97, 22)
    Me.ToolStripButton2.Text = "维护我的报表"
    '
    'ToolStripButton3
    '
    Me.ToolStripButton3.Image = My.Resources.Resources.CacheListData
    Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton3.Name = "ToolStripButton3"
    Me.ToolStripButton3.Size = New System.Drawing.Size(73, 22)
    Me.ToolStripButton3.Text = "建立子表"
    '
    'ToolStripButton4
    '
    Me.ToolStripButton4.Image = My.Resources.Resources.Delete
    Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton4.Name = "ToolStripButton4"
    Me.ToolStripButton4.Size = New System.Drawing.Size(73, 22)
    Me.ToolStripButton4.Text = "删除子表"
    '
    'ToolStripButton5
    '
    Me.ToolStripButton5.Image = My.Resources.Resources.AdpDiagramTableModesMenu
    Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton5.Name = "ToolStripButton5"
    Me.ToolStripButton5.Size = New System.Drawing.Size(85, 22)
    Me.ToolStripButton5.Text = "查询及设置"
    '
    'ToolStripButton6
    '
    Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
    Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton6.Name = "ToolStripButton6"
    Me.ToolStripButton6.Size = New System.Drawing.Size(61, 22)
    Me.ToolStripButton6.Text = "报表组"
    Me.ToolStripButton6.ToolTipText = "显示共亨来的所有报表具体的发部人"
    '
    'ToolStripDropDownButton1
    '
    Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.在根目录新建ToolStripMenuItem})
    Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
    Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
    Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(94, 22)
    Me.ToolStripDropDownButton1.Text = "新建文件夹"
    Me.ToolStripDropDownButton1.ToolTipText = "在""我的报表""中以自己的习惯建立文件夹来管理自已的报表"
    Me.ToolStripDropDownButton1.Visible = False
    '
    '在根目录新建ToolStripMenuItem
    '
    Me.在根目录新建ToolStripMenuItem.Name = "在根目录新建ToolStripMenuItem"
    Me.在根目录新建ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
    Me.在根目录新建ToolStripMenuItem.Text = "在根目录新建"
    '
    'ToolStripButton8
    '
    Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
    Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton8.Name = "ToolStripButton8"
    Me.ToolStripButton8.Size = New System.Drawing.Size(85, 22)
    Me.ToolStripButton8.Text = "修改文件夹"
    Me.ToolStripButton8.ToolTipText = "修改选定的文件夹"
    Me.ToolStripButton8.Visible = False
    '
    'ToolStripButton9
    '
    Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
    Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton9.Name = "ToolStripButton9"
    Me.ToolStripButton9.Size = New System.Drawing.Size(85, 22)
    Me.ToolStripButton9.Text = "删除文件夹"
    Me.ToolStripButton9.ToolTipText = "删除文件夹，但不会删除共亨的报表，文件夹内的报表会显示在根目标中"
    Me.ToolStripButton9.Visible = False
    '
    'ToolStripButton7
    '
    Me.ToolStripButton7.Image = My.Resources.Resources.PivotAutoCalcMenu
    Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton7.Name = "ToolStripButton7"
    Me.ToolStripButton7.Size = New System.Drawing.Size(97, 22)
    Me.ToolStripButton7.Text = "汇总当前子表"
    Me.ToolStripButton7.ToolTipText = "直接汇总当前显示子表，前提是选下的模板表要设置了""查询及设置"""
    '
    'SplitContainer1
    '
    Me.SplitContainer1.Location = New System.Drawing.Point(28, 84)
    Me.SplitContainer1.Name = "SplitContainer1"
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.AutoScroll = True
    Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.ButtonShadow
    Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
    Me.SplitContainer1.Panel1.Controls.Add(Me.Grid1)
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.AutoScroll = True
    Me.SplitContainer1.Panel2.Controls.Add(Me.TiaoJianGrid条件筛选1)
    Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
    Me.SplitContainer1.Panel2.Controls.Add(Me.Grid2)
    Me.SplitContainer1.Size = New System.Drawing.Size(767, 450)
    Me.SplitContainer1.SplitterDistance = 173
    Me.SplitContainer1.TabIndex = 4
    '
    'TreeView1
    '
    Me.TreeView1.AllowDrop = True
    Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
    Me.TreeView1.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.TreeView1.ImageIndex = 0
    Me.TreeView1.ImageList = Me.ImageList2
    Me.TreeView1.Location = New System.Drawing.Point(50, 26)
    Me.TreeView1.Name = "TreeView1"
    Me.TreeView1.SelectedImageIndex = 0
    Me.TreeView1.Size = New System.Drawing.Size(273, 373)
    Me.TreeView1.TabIndex = 1
    Me.TreeView1.Visible = False
    '
    'ContextMenuStrip1
    '
    Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建文件夹ToolStripMenuItem, Me.刷新ToolStripMenuItem, Me.删除文件夹ToolStripMenuItem, Me.改为根目录ToolStripMenuItem, Me.ToolStripMenuItem1, Me.共享ToolStripMenuItem, Me.模板说明ToolStripMenuItem})
    Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
    Me.ContextMenuStrip1.Size = New System.Drawing.Size(155, 164)
    '
    '新建文件夹ToolStripMenuItem
    '
    Me.新建文件夹ToolStripMenuItem.Name = "新建文件夹ToolStripMenuItem"
    Me.新建文件夹ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.新建文件夹ToolStripMenuItem.Text = "新建文件夹"
    '
    '刷新ToolStripMenuItem
    '
    Me.刷新ToolStripMenuItem.Name = "刷新ToolStripMenuItem"
    Me.刷新ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.刷新ToolStripMenuItem.Text = "刷新"
    '
    '删除文件夹ToolStripMenuItem
    '
    Me.删除文件夹ToolStripMenuItem.Name = "删除文件夹ToolStripMenuItem"
    Me.删除文件夹ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.删除文件夹ToolStripMenuItem.Text = "删除文件夹"
    '
    '改为根目录ToolStripMenuItem
    '
    Me.改为根目录ToolStripMenuItem.Name = "改为根目录ToolStripMenuItem"
    Me.改为根目录ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.改为根目录ToolStripMenuItem.Text = "改为根目录"
    Me.改为根目录ToolStripMenuItem.Visible = False
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(151, 6)
    '
    '共享ToolStripMenuItem
    '
    Me.共享ToolStripMenuItem.Image = My.Resources.Resources.SlideMasterClipArtPlaceholderInsert
    Me.共享ToolStripMenuItem.Name = "共享ToolStripMenuItem"
    Me.共享ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.共享ToolStripMenuItem.Text = "共享"
    '
    '模板说明ToolStripMenuItem
    '
    Me.模板说明ToolStripMenuItem.Name = "模板说明ToolStripMenuItem"
    Me.模板说明ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
    Me.模板说明ToolStripMenuItem.Text = "模板表填报要求"
    '
    'ImageList2
    '
    Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList2.Images.SetKeyName(0, "FilePublishToSharePoint.ico")
    Me.ImageList2.Images.SetKeyName(1, "SheetInsert.ico")
    '
    'Grid1
    '
    Me.Grid1.BackColor1 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BackColorBkg = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BackColorFixedSel = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.BorderStyle = FlexCell.BorderStyleEnum.FixedSingle
    Me.Grid1.CellBorderColorFixed = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
    Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
    Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid1.Location = New System.Drawing.Point(3, 26)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.Size = New System.Drawing.Size(261, 327)
    Me.Grid1.TabIndex = 0
    Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
    '
    'TiaoJianGrid条件筛选1
    '
    Me.TiaoJianGrid条件筛选1.BackColor = System.Drawing.Color.White
    Me.TiaoJianGrid条件筛选1.Location = New System.Drawing.Point(3, 57)
    Me.TiaoJianGrid条件筛选1.Name = "TiaoJianGrid条件筛选1"
    Me.TiaoJianGrid条件筛选1.Size = New System.Drawing.Size(366, 78)
    Me.TiaoJianGrid条件筛选1.TabIndex = 4
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Image = My.Resources.Resources.FilterToggleFilter
    Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.Label3.Location = New System.Drawing.Point(364, 57)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(353, 12)
    Me.Label3.TabIndex = 3
    Me.Label3.Text = "     筛选（可以按""delete""键或右击对已选择的条件进行删除。)"
    '
    'Grid2
    '
    Me.Grid2.BackColorBkg = System.Drawing.Color.White
    Me.Grid2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Grid2.BorderStyle = FlexCell.BorderStyleEnum.FixedSingle
    Me.Grid2.CellBorderColorFixed = System.Drawing.Color.DarkGray
    Me.Grid2.CheckedImage = CType(resources.GetObject("Grid2.CheckedImage"), System.Drawing.Bitmap)
    Me.Grid2.ContextMenuStrip = Me.ContextMenuStrip2
    Me.Grid2.DefaultFont = New System.Drawing.Font("宋体", 10.5!)
    Me.Grid2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.Grid2.GridColor = System.Drawing.Color.Gainsboro
    Me.Grid2.Location = New System.Drawing.Point(43, 26)
    Me.Grid2.Name = "Grid2"
    Me.Grid2.Size = New System.Drawing.Size(318, 457)
    Me.Grid2.TabIndex = 1
    Me.Grid2.UncheckedImage = CType(resources.GetObject("Grid2.UncheckedImage"), System.Drawing.Bitmap)
    '
    'ContextMenuStrip2
    '
    Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导出为EToolStripMenuItem, Me.全部导ToolStripMenuItem, Me.操作人员姓名同步ToolStripMenuItem})
    Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
    Me.ContextMenuStrip2.Size = New System.Drawing.Size(245, 70)
    '
    '导出为EToolStripMenuItem
    '
    Me.导出为EToolStripMenuItem.Image = My.Resources.Resources.MicrosoftExcel1
    Me.导出为EToolStripMenuItem.Name = "导出为EToolStripMenuItem"
    Me.导出为EToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
    Me.导出为EToolStripMenuItem.Text = "本表导出为Excel"
    '
    '全部导ToolStripMenuItem
    '
    Me.全部导ToolStripMenuItem.Image = My.Resources.Resources.FileClose
    Me.全部导ToolStripMenuItem.Name = "全部导ToolStripMenuItem"
    Me.全部导ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
    Me.全部导ToolStripMenuItem.Text = "全部导出为Excel在新建文件夹中"
    '
    '操作人员姓名同步ToolStripMenuItem
    '
    Me.操作人员姓名同步ToolStripMenuItem.Name = "操作人员姓名同步ToolStripMenuItem"
    Me.操作人员姓名同步ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
    Me.操作人员姓名同步ToolStripMenuItem.Text = "操作人员姓名同步"
    Me.操作人员姓名同步ToolStripMenuItem.Visible = False
    '
    'ContextMenu筛选
    '
    Me.ContextMenu筛选.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.清除条件ToolStripMenuItem})
    Me.ContextMenu筛选.Name = "ContextMenu筛选"
    Me.ContextMenu筛选.Size = New System.Drawing.Size(119, 26)
    '
    '清除条件ToolStripMenuItem
    '
    Me.清除条件ToolStripMenuItem.Name = "清除条件ToolStripMenuItem"
    Me.清除条件ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
    Me.清除条件ToolStripMenuItem.Text = "清除条件"
    '
    'RadioButton2
    '
    Me.RadioButton2.AutoSize = True
    Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
    Me.RadioButton2.Checked = True
    Me.RadioButton2.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.RadioButton2.ForeColor = System.Drawing.Color.White
    Me.RadioButton2.Location = New System.Drawing.Point(473, 9)
    Me.RadioButton2.Name = "RadioButton2"
    Me.RadioButton2.Size = New System.Drawing.Size(115, 18)
    Me.RadioButton2.TabIndex = 5
    Me.RadioButton2.TabStop = True
    Me.RadioButton2.Text = "全表计算启动"
    Me.ToolTip1.SetToolTip(Me.RadioButton2, "优点：全表所要表间取数公式进行一次数据请求，减少了客户端与服务器交互次数，可有效提高打开时间；缺点：不支持表间取数公式嵌套。")
    Me.RadioButton2.UseVisualStyleBackColor = False
    '
    'RadioButton1
    '
    Me.RadioButton1.AutoSize = True
    Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
    Me.RadioButton1.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.RadioButton1.ForeColor = System.Drawing.Color.White
    Me.RadioButton1.Location = New System.Drawing.Point(363, 9)
    Me.RadioButton1.Name = "RadioButton1"
    Me.RadioButton1.Size = New System.Drawing.Size(115, 18)
    Me.RadioButton1.TabIndex = 5
    Me.RadioButton1.Text = "单格计算启动"
    Me.ToolTip1.SetToolTip(Me.RadioButton1, "优点：支持表间取数公式的多层嵌套；缺点：要对每一个表间取数公式都要独立访问一次数据库，对表间取数公式多的表，打开时因网速、数据库速度等因素影响，会比较慢。")
    Me.RadioButton1.UseVisualStyleBackColor = False
    '
    'ImageList1
    '
    Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
    Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    '
    'Timer1
    '
    Me.Timer1.Interval = 101
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(76, 555)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(29, 12)
    Me.Label4.TabIndex = 2
    Me.Label4.Text = "提示"
    '
    'Timeropen
    '
    Me.Timeropen.Interval = 10
    '
    'SplitContainer2
    '
    Me.SplitContainer2.Location = New System.Drawing.Point(522, 41)
    Me.SplitContainer2.Name = "SplitContainer2"
    '
    'SplitContainer2.Panel1
    '
    Me.SplitContainer2.Panel1.Controls.Add(Me.GridShow)
    Me.SplitContainer2.Size = New System.Drawing.Size(421, 178)
    Me.SplitContainer2.SplitterDistance = 315
    Me.SplitContainer2.TabIndex = 16
    Me.SplitContainer2.Visible = False
    '
    'GridShow
    '
    Me.GridShow.BackColorBkg = System.Drawing.Color.White
    Me.GridShow.CheckedImage = CType(resources.GetObject("GridShow.CheckedImage"), System.Drawing.Bitmap)
    Me.GridShow.ContextMenuStrip = Me.ContextMenuStrip汇总表导出
    Me.GridShow.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
    Me.GridShow.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.GridShow.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.GridShow.Location = New System.Drawing.Point(9, 43)
    Me.GridShow.Name = "GridShow"
    Me.GridShow.Size = New System.Drawing.Size(412, 299)
    Me.GridShow.TabIndex = 14
    Me.GridShow.UncheckedImage = CType(resources.GetObject("GridShow.UncheckedImage"), System.Drawing.Bitmap)
    '
    'ContextMenuStrip汇总表导出
    '
    Me.ContextMenuStrip汇总表导出.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导出为ExcelToolStripMenuItem})
    Me.ContextMenuStrip汇总表导出.Name = "ContextMenuStrip汇总表导出"
    Me.ContextMenuStrip汇总表导出.Size = New System.Drawing.Size(137, 26)
    '
    '导出为ExcelToolStripMenuItem
    '
    Me.导出为ExcelToolStripMenuItem.Image = My.Resources.Resources.MicrosoftExcel1
    Me.导出为ExcelToolStripMenuItem.Name = "导出为ExcelToolStripMenuItem"
    Me.导出为ExcelToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
    Me.导出为ExcelToolStripMenuItem.Text = "导出为Excel"
    '
    'Timer汇总用
    '
    '
    'ToolStrip2
    '
    Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton10, Me.ToolStripSeparator1, Me.ToolStripButton11, Me.ToolStripSeparator2, Me.ToolStripLabel1})
    Me.ToolStrip2.Location = New System.Drawing.Point(0, 25)
    Me.ToolStrip2.Name = "ToolStrip2"
    Me.ToolStrip2.Size = New System.Drawing.Size(885, 27)
    Me.ToolStrip2.TabIndex = 17
    Me.ToolStrip2.Text = "ToolStrip2"
    Me.ToolStrip2.Visible = False
    '
    'ToolStripButton10
    '
    Me.ToolStripButton10.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.ToolStripButton10.Image = My.Resources.Resources.GoRtl
    Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton10.Name = "ToolStripButton10"
    Me.ToolStripButton10.Size = New System.Drawing.Size(57, 24)
    Me.ToolStripButton10.Text = "后退"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
    '
    'ToolStripButton11
    '
    Me.ToolStripButton11.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.ToolStripButton11.Image = My.Resources.Resources.MicrosoftExcel1
    Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton11.Name = "ToolStripButton11"
    Me.ToolStripButton11.Size = New System.Drawing.Size(105, 24)
    Me.ToolStripButton11.Text = "导出为Excel"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
    '
    'ToolStripLabel1
    '
    Me.ToolStripLabel1.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.ToolStripLabel1.ForeColor = System.Drawing.Color.DeepPink
    Me.ToolStripLabel1.Name = "ToolStripLabel1"
    Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 24)
    Me.ToolStripLabel1.Text = "提示"
    '
    'Panel1
    '
    Me.Panel1.BackgroundImage = My.Resources.Resources.img22
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.ComboBox1)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Controls.Add(Me.RadioButton2)
    Me.Panel1.Controls.Add(Me.RadioButton1)
    Me.Panel1.Location = New System.Drawing.Point(28, 65)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(722, 35)
    Me.Panel1.TabIndex = 7
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.White
    Me.Label1.Location = New System.Drawing.Point(3, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(144, 16)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "共享给我的表模板"
    '
    'ComboBox1
    '
    Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBox1.FormattingEnabled = True
    Me.ComboBox1.Items.AddRange(New Object() {"显示50条子表", "显示100条子表", "显示200条子表", "显示500条子表", "显示所有子表"})
    Me.ComboBox1.Location = New System.Drawing.Point(587, 8)
    Me.ComboBox1.Name = "ComboBox1"
    Me.ComboBox1.Size = New System.Drawing.Size(100, 20)
    Me.ComboBox1.TabIndex = 6
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.White
    Me.Label2.Location = New System.Drawing.Point(266, 9)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(42, 16)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "子表"
    '
    'frm我的报表
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(885, 580)
    Me.Controls.Add(Me.ToolStrip2)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.SplitContainer1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Controls.Add(Me.SplitContainer2)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frm我的报表"
    Me.Text = "我的报表"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    Me.SplitContainer1.Panel2.PerformLayout()
    Me.SplitContainer1.ResumeLayout(False)
    Me.ContextMenuStrip1.ResumeLayout(False)
    Me.ContextMenuStrip2.ResumeLayout(False)
    Me.ContextMenu筛选.ResumeLayout(False)
    Me.SplitContainer2.Panel1.ResumeLayout(False)
    Me.SplitContainer2.ResumeLayout(False)
    Me.ContextMenuStrip汇总表导出.ResumeLayout(False)
    Me.ToolStrip2.ResumeLayout(False)
    Me.ToolStrip2.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Grid1 As FlexCell.Grid
  Friend WithEvents Grid2 As FlexCell.Grid
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
  Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
  Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
  Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents 新建文件夹ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 刷新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
  Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
  Friend WithEvents 在根目录新建ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents 删除文件夹ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents 改为根目录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ContextMenu筛选 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents 清除条件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Timeropen As System.Windows.Forms.Timer
  Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents 导出为EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 全部导ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents 共享ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
  Friend WithEvents TimerDaochu As System.Windows.Forms.Timer
  Friend WithEvents TiaoJianGrid条件筛选1 As baobiao.TiaoJianGrid条件筛选
  Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
  Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
  Friend WithEvents GridShow As FlexCell.Grid
  Friend WithEvents Timer汇总用 As System.Windows.Forms.Timer
  Friend WithEvents ContextMenuStrip汇总表导出 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents 导出为ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
  Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents 操作人员姓名同步ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents 模板说明ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
