Partial Class ShowTab
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShowTab))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.公式向导ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.表间取数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.引用格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打开引用的表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.冻结窗口ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴文本ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.字体ToolStripMenuItemClickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.退出浏览模式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存为格式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存我的公式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存模板文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输出到ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输出到htmlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.输出到PDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.页面设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印预览ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刷新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.编辑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.剪切ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.清除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.选择的内容ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.格式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.加1行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.加1列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.合并单元格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消合并ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.填充ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.向下ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.向右ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置行数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置列数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查找死循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查找与替换ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.查看VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刷新ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.标记我的工作完成ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消标记工作完成ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.公式重算ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除本表中数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.标记可修改的单元格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.公式标记颜色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标记外表取数单元格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.勾稽关系ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.审核ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.格式修改模式ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.浏览模式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.数据透视ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.共享ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.别名整理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.附件管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.透视查询ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.只打开格式文件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.字体ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置为数值格式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Digital只数字ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Letter字母与数字ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Numeric数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.文本位置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.右ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.靠左ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.居中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.左上ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.左上中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上右ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.默认ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下左ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下中ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下右ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.文字方向ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.水平ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.竖排ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.无边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.左边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.右边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下边框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.正斜线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.反斜线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.内部框线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.外部框线细ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.外部框线粗ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全部框线ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.文字颜色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.背景颜色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.设置自动换行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消文本自动换行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.设置单元格可打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置单元格不可打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入图表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.批注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.有效显示范围指定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.对应名称关系ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.公式设置工具ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.模板说明ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.窗口WToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.冻结窗口ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.公式表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.关联表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.保存数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存我的公式ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.表间取精ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.常ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripSplitButton()
        Me.取消合并ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.左右合并ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上下合并ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.右填充ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下填充ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.标可改ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标公式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标记ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.汇总ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.无边框ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.外边框粗ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.取消标记完成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.行上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.行下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.列左移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.列右移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.加粗ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消加粗ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.提示保存 = New System.Windows.Forms.Timer(Me.components)
        Me.Lab提示保存 = New System.Windows.Forms.Label()
        Me.Grid2 = New FlexCell.Grid()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Grid记录别名 = New FlexCell.Grid()
        Me.Grid1 = New FlexCell.Grid()
        Me.Grid3 = New FlexCell.Grid()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.公式向导ToolStripMenuItem, Me.表间取数ToolStripMenuItem, Me.引用格ToolStripMenuItem, Me.打开引用的表ToolStripMenuItem, Me.冻结窗口ToolStripMenuItem1, Me.复制ToolStripMenuItem1, Me.粘贴ToolStripMenuItem1, Me.粘贴文本ToolStripMenuItem, Me.字体ToolStripMenuItemClickToolStripMenuItem, Me.退出浏览模式ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 224)
        '
        '公式向导ToolStripMenuItem
        '
        Me.公式向导ToolStripMenuItem.Image = CType(resources.GetObject("公式向导ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.公式向导ToolStripMenuItem.Name = "公式向导ToolStripMenuItem"
        Me.公式向导ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.公式向导ToolStripMenuItem.Text = "公式向导"
        '
        '表间取数ToolStripMenuItem
        '
        Me.表间取数ToolStripMenuItem.Name = "表间取数ToolStripMenuItem"
        Me.表间取数ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.表间取数ToolStripMenuItem.Text = "表间取数"
        '
        '引用格ToolStripMenuItem
        '
        Me.引用格ToolStripMenuItem.Name = "引用格ToolStripMenuItem"
        Me.引用格ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.引用格ToolStripMenuItem.Text = "引用格"
        '
        '打开引用的表ToolStripMenuItem
        '
        Me.打开引用的表ToolStripMenuItem.Name = "打开引用的表ToolStripMenuItem"
        Me.打开引用的表ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.打开引用的表ToolStripMenuItem.Text = "引用的表"
        '
        '冻结窗口ToolStripMenuItem1
        '
        Me.冻结窗口ToolStripMenuItem1.Name = "冻结窗口ToolStripMenuItem1"
        Me.冻结窗口ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.冻结窗口ToolStripMenuItem1.Text = "冻结窗口"
        '
        '复制ToolStripMenuItem1
        '
        Me.复制ToolStripMenuItem1.Image = CType(resources.GetObject("复制ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.复制ToolStripMenuItem1.Name = "复制ToolStripMenuItem1"
        Me.复制ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.复制ToolStripMenuItem1.Text = "复制"
        '
        '粘贴ToolStripMenuItem1
        '
        Me.粘贴ToolStripMenuItem1.Image = Global.baobiao.My.Resources.Resources.Paste
        Me.粘贴ToolStripMenuItem1.Name = "粘贴ToolStripMenuItem1"
        Me.粘贴ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.粘贴ToolStripMenuItem1.Text = "粘贴"
        '
        '粘贴文本ToolStripMenuItem
        '
        Me.粘贴文本ToolStripMenuItem.Name = "粘贴文本ToolStripMenuItem"
        Me.粘贴文本ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.粘贴文本ToolStripMenuItem.Text = "仅粘贴文本"
        '
        '字体ToolStripMenuItemClickToolStripMenuItem
        '
        Me.字体ToolStripMenuItemClickToolStripMenuItem.Name = "字体ToolStripMenuItemClickToolStripMenuItem"
        Me.字体ToolStripMenuItemClickToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.字体ToolStripMenuItemClickToolStripMenuItem.Text = "字体"
        Me.字体ToolStripMenuItemClickToolStripMenuItem.Visible = False
        '
        '退出浏览模式ToolStripMenuItem
        '
        Me.退出浏览模式ToolStripMenuItem.Name = "退出浏览模式ToolStripMenuItem"
        Me.退出浏览模式ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.退出浏览模式ToolStripMenuItem.Text = "退出浏览模式"
        Me.退出浏览模式ToolStripMenuItem.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件ToolStripMenuItem, Me.编辑ToolStripMenuItem, Me.查看VToolStripMenuItem, Me.设置ToolStripMenuItem, Me.帮助HToolStripMenuItem, Me.窗口WToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(968, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件ToolStripMenuItem
        '
        Me.文件ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.保存ToolStripMenuItem, Me.保存为格式ToolStripMenuItem, Me.保存我的公式ToolStripMenuItem, Me.保存模板文件ToolStripMenuItem, Me.ToolStripMenuItem16, Me.导出ToolStripMenuItem, Me.ToolStripMenuItem2, Me.页面设置ToolStripMenuItem, Me.打印预览ToolStripMenuItem, Me.打印ToolStripMenuItem, Me.刷新ToolStripMenuItem, Me.属性ToolStripMenuItem, Me.退出ToolStripMenuItem})
        Me.文件ToolStripMenuItem.Name = "文件ToolStripMenuItem"
        Me.文件ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件ToolStripMenuItem.Text = "文件(&F)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItem1.Text = "打开公共新表"
        '
        '保存ToolStripMenuItem
        '
        Me.保存ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.SaveAndClose
        Me.保存ToolStripMenuItem.Name = "保存ToolStripMenuItem"
        Me.保存ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.保存ToolStripMenuItem.Text = "保存数据"
        '
        '保存为格式ToolStripMenuItem
        '
        Me.保存为格式ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.SaveSelectionToHeaderGallery
        Me.保存为格式ToolStripMenuItem.Name = "保存为格式ToolStripMenuItem"
        Me.保存为格式ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.保存为格式ToolStripMenuItem.Text = "仅保存为格式"
        '
        '保存我的公式ToolStripMenuItem
        '
        Me.保存我的公式ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.SaveAndNew
        Me.保存我的公式ToolStripMenuItem.Name = "保存我的公式ToolStripMenuItem"
        Me.保存我的公式ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.保存我的公式ToolStripMenuItem.Text = "保存我的公式"
        '
        '保存模板文件ToolStripMenuItem
        '
        Me.保存模板文件ToolStripMenuItem.Name = "保存模板文件ToolStripMenuItem"
        Me.保存模板文件ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.保存模板文件ToolStripMenuItem.Text = "保存模板文件"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItem16.Text = "删除我的公式"
        '
        '导出ToolStripMenuItem
        '
        Me.导出ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.输出到ExcelToolStripMenuItem, Me.输出到htmlToolStripMenuItem, Me.输出到PDFToolStripMenuItem})
        Me.导出ToolStripMenuItem.Name = "导出ToolStripMenuItem"
        Me.导出ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.导出ToolStripMenuItem.Text = "导出"
        '
        '输出到ExcelToolStripMenuItem
        '
        Me.输出到ExcelToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.MicrosoftExcel
        Me.输出到ExcelToolStripMenuItem.Name = "输出到ExcelToolStripMenuItem"
        Me.输出到ExcelToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.输出到ExcelToolStripMenuItem.Text = "输出到Excel ..."
        '
        '输出到htmlToolStripMenuItem
        '
        Me.输出到htmlToolStripMenuItem.Name = "输出到htmlToolStripMenuItem"
        Me.输出到htmlToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.输出到htmlToolStripMenuItem.Text = "输出到html"
        '
        '输出到PDFToolStripMenuItem
        '
        Me.输出到PDFToolStripMenuItem.Name = "输出到PDFToolStripMenuItem"
        Me.输出到PDFToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.输出到PDFToolStripMenuItem.Text = "输出到PDF"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(139, 6)
        '
        '页面设置ToolStripMenuItem
        '
        Me.页面设置ToolStripMenuItem.Name = "页面设置ToolStripMenuItem"
        Me.页面设置ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.页面设置ToolStripMenuItem.Text = "页面设置"
        '
        '打印预览ToolStripMenuItem
        '
        Me.打印预览ToolStripMenuItem.Name = "打印预览ToolStripMenuItem"
        Me.打印预览ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.打印预览ToolStripMenuItem.Text = "打印预览"
        '
        '打印ToolStripMenuItem
        '
        Me.打印ToolStripMenuItem.Name = "打印ToolStripMenuItem"
        Me.打印ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.打印ToolStripMenuItem.Text = "打印"
        '
        '刷新ToolStripMenuItem
        '
        Me.刷新ToolStripMenuItem.Name = "刷新ToolStripMenuItem"
        Me.刷新ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.刷新ToolStripMenuItem.Text = "刷新"
        Me.刷新ToolStripMenuItem.Visible = False
        '
        '属性ToolStripMenuItem
        '
        Me.属性ToolStripMenuItem.Name = "属性ToolStripMenuItem"
        Me.属性ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.属性ToolStripMenuItem.Text = "属性"
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '编辑ToolStripMenuItem
        '
        Me.编辑ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.剪切ToolStripMenuItem, Me.复制ToolStripMenuItem, Me.粘贴ToolStripMenuItem, Me.ToolStripMenuItem11, Me.清除ToolStripMenuItem, Me.加1行ToolStripMenuItem, Me.加1列ToolStripMenuItem, Me.插入行ToolStripMenuItem, Me.插入列ToolStripMenuItem, Me.删除行ToolStripMenuItem, Me.删除列ToolStripMenuItem, Me.ToolStripMenuItem9, Me.合并单元格ToolStripMenuItem, Me.取消合并ToolStripMenuItem, Me.ToolStripMenuItem10, Me.填充ToolStripMenuItem, Me.设置行数ToolStripMenuItem, Me.设置列数ToolStripMenuItem, Me.查找死循环ToolStripMenuItem, Me.查找与替换ToolStripMenuItem})
        Me.编辑ToolStripMenuItem.Name = "编辑ToolStripMenuItem"
        Me.编辑ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.编辑ToolStripMenuItem.Text = "编辑(&E)"
        '
        '剪切ToolStripMenuItem
        '
        Me.剪切ToolStripMenuItem.Image = CType(resources.GetObject("剪切ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.剪切ToolStripMenuItem.Name = "剪切ToolStripMenuItem"
        Me.剪切ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.剪切ToolStripMenuItem.Text = "剪切"
        Me.剪切ToolStripMenuItem.Visible = False
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.Image = CType(resources.GetObject("复制ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.复制ToolStripMenuItem.Text = "复制"
        '
        '粘贴ToolStripMenuItem
        '
        Me.粘贴ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.Paste
        Me.粘贴ToolStripMenuItem.Name = "粘贴ToolStripMenuItem"
        Me.粘贴ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.粘贴ToolStripMenuItem.Text = "粘贴"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(168, 6)
        '
        '清除ToolStripMenuItem
        '
        Me.清除ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.选择的内容ToolStripMenuItem, Me.格式ToolStripMenuItem})
        Me.清除ToolStripMenuItem.Name = "清除ToolStripMenuItem"
        Me.清除ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.清除ToolStripMenuItem.Text = "清除"
        Me.清除ToolStripMenuItem.Visible = False
        '
        '选择的内容ToolStripMenuItem
        '
        Me.选择的内容ToolStripMenuItem.Name = "选择的内容ToolStripMenuItem"
        Me.选择的内容ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.选择的内容ToolStripMenuItem.Text = "选择的内容"
        '
        '格式ToolStripMenuItem
        '
        Me.格式ToolStripMenuItem.Name = "格式ToolStripMenuItem"
        Me.格式ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.格式ToolStripMenuItem.Text = "格式"
        '
        '加1行ToolStripMenuItem
        '
        Me.加1行ToolStripMenuItem.Name = "加1行ToolStripMenuItem"
        Me.加1行ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.加1行ToolStripMenuItem.Text = "加1行"
        Me.加1行ToolStripMenuItem.Visible = False
        '
        '加1列ToolStripMenuItem
        '
        Me.加1列ToolStripMenuItem.Name = "加1列ToolStripMenuItem"
        Me.加1列ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.加1列ToolStripMenuItem.Text = "加1列"
        Me.加1列ToolStripMenuItem.Visible = False
        '
        '插入行ToolStripMenuItem
        '
        Me.插入行ToolStripMenuItem.Name = "插入行ToolStripMenuItem"
        Me.插入行ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.插入行ToolStripMenuItem.Text = "插入行"
        Me.插入行ToolStripMenuItem.Visible = False
        '
        '插入列ToolStripMenuItem
        '
        Me.插入列ToolStripMenuItem.Name = "插入列ToolStripMenuItem"
        Me.插入列ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.插入列ToolStripMenuItem.Text = "插入列"
        Me.插入列ToolStripMenuItem.Visible = False
        '
        '删除行ToolStripMenuItem
        '
        Me.删除行ToolStripMenuItem.Name = "删除行ToolStripMenuItem"
        Me.删除行ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.删除行ToolStripMenuItem.Text = "删除行"
        Me.删除行ToolStripMenuItem.Visible = False
        '
        '删除列ToolStripMenuItem
        '
        Me.删除列ToolStripMenuItem.Name = "删除列ToolStripMenuItem"
        Me.删除列ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.删除列ToolStripMenuItem.Text = "删除列"
        Me.删除列ToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(168, 6)
        Me.ToolStripMenuItem9.Visible = False
        '
        '合并单元格ToolStripMenuItem
        '
        Me.合并单元格ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.MergeCenter
        Me.合并单元格ToolStripMenuItem.Name = "合并单元格ToolStripMenuItem"
        Me.合并单元格ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.合并单元格ToolStripMenuItem.Text = "合并单元格"
        Me.合并单元格ToolStripMenuItem.Visible = False
        '
        '取消合并ToolStripMenuItem
        '
        Me.取消合并ToolStripMenuItem.Name = "取消合并ToolStripMenuItem"
        Me.取消合并ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.取消合并ToolStripMenuItem.Text = "取消合并"
        Me.取消合并ToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(168, 6)
        Me.ToolStripMenuItem10.Visible = False
        '
        '填充ToolStripMenuItem
        '
        Me.填充ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.向下ToolStripMenuItem, Me.向右ToolStripMenuItem})
        Me.填充ToolStripMenuItem.Name = "填充ToolStripMenuItem"
        Me.填充ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.填充ToolStripMenuItem.Text = "填充"
        '
        '向下ToolStripMenuItem
        '
        Me.向下ToolStripMenuItem.Name = "向下ToolStripMenuItem"
        Me.向下ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.向下ToolStripMenuItem.Text = "向下"
        '
        '向右ToolStripMenuItem
        '
        Me.向右ToolStripMenuItem.Name = "向右ToolStripMenuItem"
        Me.向右ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.向右ToolStripMenuItem.Text = "向右"
        '
        '设置行数ToolStripMenuItem
        '
        Me.设置行数ToolStripMenuItem.Name = "设置行数ToolStripMenuItem"
        Me.设置行数ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.设置行数ToolStripMenuItem.Text = "设置行数"
        Me.设置行数ToolStripMenuItem.Visible = False
        '
        '设置列数ToolStripMenuItem
        '
        Me.设置列数ToolStripMenuItem.Name = "设置列数ToolStripMenuItem"
        Me.设置列数ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.设置列数ToolStripMenuItem.Text = "设置列数"
        Me.设置列数ToolStripMenuItem.Visible = False
        '
        '查找死循环ToolStripMenuItem
        '
        Me.查找死循环ToolStripMenuItem.Name = "查找死循环ToolStripMenuItem"
        Me.查找死循环ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.查找死循环ToolStripMenuItem.Text = "查找死循环"
        '
        '查找与替换ToolStripMenuItem
        '
        Me.查找与替换ToolStripMenuItem.Name = "查找与替换ToolStripMenuItem"
        Me.查找与替换ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.查找与替换ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.查找与替换ToolStripMenuItem.Text = "查找与替换"
        '
        '查看VToolStripMenuItem
        '
        Me.查看VToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.刷新ToolStripMenuItem2, Me.标记我的工作完成ToolStripMenuItem1, Me.取消标记工作完成ToolStripMenuItem1, Me.公式重算ToolStripMenuItem, Me.删除本表中数据ToolStripMenuItem, Me.ToolStripMenuItem14, Me.标记可修改的单元格ToolStripMenuItem, Me.公式标记颜色ToolStripMenuItem, Me.标记外表取数单元格ToolStripMenuItem, Me.ToolStripMenuItem15, Me.勾稽关系ToolStripMenuItem, Me.格式修改模式ToolStripMenuItem1, Me.浏览模式ToolStripMenuItem, Me.数据透视ToolStripMenuItem, Me.共享ToolStripMenuItem, Me.别名整理ToolStripMenuItem, Me.附件管理ToolStripMenuItem, Me.透视查询ToolStripMenuItem})
        Me.查看VToolStripMenuItem.Name = "查看VToolStripMenuItem"
        Me.查看VToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.查看VToolStripMenuItem.Text = "工作(&V)"
        '
        '刷新ToolStripMenuItem2
        '
        Me.刷新ToolStripMenuItem2.Image = Global.baobiao.My.Resources.Resources.AccessRefreshAllLists
        Me.刷新ToolStripMenuItem2.Name = "刷新ToolStripMenuItem2"
        Me.刷新ToolStripMenuItem2.Size = New System.Drawing.Size(190, 22)
        Me.刷新ToolStripMenuItem2.Text = "刷新"
        '
        '标记我的工作完成ToolStripMenuItem1
        '
        Me.标记我的工作完成ToolStripMenuItem1.Image = CType(resources.GetObject("标记我的工作完成ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.标记我的工作完成ToolStripMenuItem1.Name = "标记我的工作完成ToolStripMenuItem1"
        Me.标记我的工作完成ToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.标记我的工作完成ToolStripMenuItem1.Text = "标记我的工作完成"
        '
        '取消标记工作完成ToolStripMenuItem1
        '
        Me.取消标记工作完成ToolStripMenuItem1.Image = CType(resources.GetObject("取消标记工作完成ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.取消标记工作完成ToolStripMenuItem1.Name = "取消标记工作完成ToolStripMenuItem1"
        Me.取消标记工作完成ToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.取消标记工作完成ToolStripMenuItem1.Text = "取消标记工作完成"
        '
        '公式重算ToolStripMenuItem
        '
        Me.公式重算ToolStripMenuItem.Name = "公式重算ToolStripMenuItem"
        Me.公式重算ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.公式重算ToolStripMenuItem.Text = "公式重算(不重载格式)"
        '
        '删除本表中数据ToolStripMenuItem
        '
        Me.删除本表中数据ToolStripMenuItem.Name = "删除本表中数据ToolStripMenuItem"
        Me.删除本表中数据ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.删除本表中数据ToolStripMenuItem.Text = "删除本表中数据库的值"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(187, 6)
        '
        '标记可修改的单元格ToolStripMenuItem
        '
        Me.标记可修改的单元格ToolStripMenuItem.Name = "标记可修改的单元格ToolStripMenuItem"
        Me.标记可修改的单元格ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.标记可修改的单元格ToolStripMenuItem.Text = "标记可修改的单元格"
        '
        '公式标记颜色ToolStripMenuItem
        '
        Me.公式标记颜色ToolStripMenuItem.Name = "公式标记颜色ToolStripMenuItem"
        Me.公式标记颜色ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.公式标记颜色ToolStripMenuItem.Text = "标记公式颜色"
        '
        '标记外表取数单元格ToolStripMenuItem
        '
        Me.标记外表取数单元格ToolStripMenuItem.Name = "标记外表取数单元格ToolStripMenuItem"
        Me.标记外表取数单元格ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.标记外表取数单元格ToolStripMenuItem.Text = "标记外表取数单元格"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(187, 6)
        '
        '勾稽关系ToolStripMenuItem
        '
        Me.勾稽关系ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.审核ToolStripMenuItem, Me.设置ToolStripMenuItem2})
        Me.勾稽关系ToolStripMenuItem.Name = "勾稽关系ToolStripMenuItem"
        Me.勾稽关系ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.勾稽关系ToolStripMenuItem.Text = "勾稽关系"
        Me.勾稽关系ToolStripMenuItem.Visible = False
        '
        '审核ToolStripMenuItem
        '
        Me.审核ToolStripMenuItem.Name = "审核ToolStripMenuItem"
        Me.审核ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.审核ToolStripMenuItem.Text = "审核"
        '
        '设置ToolStripMenuItem2
        '
        Me.设置ToolStripMenuItem2.Name = "设置ToolStripMenuItem2"
        Me.设置ToolStripMenuItem2.Size = New System.Drawing.Size(94, 22)
        Me.设置ToolStripMenuItem2.Text = "设置"
        '
        '格式修改模式ToolStripMenuItem1
        '
        Me.格式修改模式ToolStripMenuItem1.Image = CType(resources.GetObject("格式修改模式ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.格式修改模式ToolStripMenuItem1.Name = "格式修改模式ToolStripMenuItem1"
        Me.格式修改模式ToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.格式修改模式ToolStripMenuItem1.Text = "格式修改模式"
        '
        '浏览模式ToolStripMenuItem
        '
        Me.浏览模式ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.ViewWebLayoutView
        Me.浏览模式ToolStripMenuItem.Name = "浏览模式ToolStripMenuItem"
        Me.浏览模式ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.浏览模式ToolStripMenuItem.Text = "浏览模式"
        '
        '数据透视ToolStripMenuItem
        '
        Me.数据透视ToolStripMenuItem.Name = "数据透视ToolStripMenuItem"
        Me.数据透视ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.数据透视ToolStripMenuItem.Text = "子表数据汇总"
        Me.数据透视ToolStripMenuItem.Visible = False
        '
        '共享ToolStripMenuItem
        '
        Me.共享ToolStripMenuItem.Image = CType(resources.GetObject("共享ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.共享ToolStripMenuItem.Name = "共享ToolStripMenuItem"
        Me.共享ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.共享ToolStripMenuItem.Text = "共享.."
        '
        '别名整理ToolStripMenuItem
        '
        Me.别名整理ToolStripMenuItem.Name = "别名整理ToolStripMenuItem"
        Me.别名整理ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.别名整理ToolStripMenuItem.Text = "别名整理"
        Me.别名整理ToolStripMenuItem.Visible = False
        '
        '附件管理ToolStripMenuItem
        '
        Me.附件管理ToolStripMenuItem.Name = "附件管理ToolStripMenuItem"
        Me.附件管理ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.附件管理ToolStripMenuItem.Text = "附件管理"
        '
        '透视查询ToolStripMenuItem
        '
        Me.透视查询ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.AddInsMenu
        Me.透视查询ToolStripMenuItem.Name = "透视查询ToolStripMenuItem"
        Me.透视查询ToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.透视查询ToolStripMenuItem.Text = "透视查询"
        '
        '设置ToolStripMenuItem
        '
        Me.设置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.只打开格式文件ToolStripMenuItem, Me.ToolStripMenuItem12, Me.字体ToolStripMenuItem, Me.设置为数值格式ToolStripMenuItem, Me.设置ToolStripMenuItem1, Me.文本位置ToolStripMenuItem, Me.文字方向ToolStripMenuItem, Me.边框ToolStripMenuItem, Me.文字颜色ToolStripMenuItem, Me.背景颜色ToolStripMenuItem, Me.ToolStripSeparator1, Me.设置自动换行ToolStripMenuItem, Me.取消文本自动换行ToolStripMenuItem, Me.ToolStripMenuItem13, Me.设置单元格可打印ToolStripMenuItem, Me.设置单元格不可打印ToolStripMenuItem, Me.插入图表ToolStripMenuItem, Me.批注ToolStripMenuItem, Me.有效显示范围指定ToolStripMenuItem, Me.对应名称关系ToolStripMenuItem, Me.公式设置工具ToolStripMenuItem})
        Me.设置ToolStripMenuItem.Name = "设置ToolStripMenuItem"
        Me.设置ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.设置ToolStripMenuItem.Text = "格式(&S)"
        Me.设置ToolStripMenuItem.Visible = False
        '
        '只打开格式文件ToolStripMenuItem
        '
        Me.只打开格式文件ToolStripMenuItem.Name = "只打开格式文件ToolStripMenuItem"
        Me.只打开格式文件ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.只打开格式文件ToolStripMenuItem.Text = "只打开格式文件"
        Me.只打开格式文件ToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(229, 6)
        '
        '字体ToolStripMenuItem
        '
        Me.字体ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.FontDialog
        Me.字体ToolStripMenuItem.Name = "字体ToolStripMenuItem"
        Me.字体ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.字体ToolStripMenuItem.Text = "字体"
        '
        '设置为数值格式ToolStripMenuItem
        '
        Me.设置为数值格式ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoneToolStripMenuItem, Me.Digital只数字ToolStripMenuItem, Me.Letter字母与数字ToolStripMenuItem, Me.Numeric数ToolStripMenuItem})
        Me.设置为数值格式ToolStripMenuItem.Name = "设置为数值格式ToolStripMenuItem"
        Me.设置为数值格式ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.设置为数值格式ToolStripMenuItem.Text = "设置Mask"
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        Me.NoneToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.NoneToolStripMenuItem.Text = "None(无掩码)"
        '
        'Digital只数字ToolStripMenuItem
        '
        Me.Digital只数字ToolStripMenuItem.Name = "Digital只数字ToolStripMenuItem"
        Me.Digital只数字ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.Digital只数字ToolStripMenuItem.Text = "Digital(只数字)"
        '
        'Letter字母与数字ToolStripMenuItem
        '
        Me.Letter字母与数字ToolStripMenuItem.Name = "Letter字母与数字ToolStripMenuItem"
        Me.Letter字母与数字ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.Letter字母与数字ToolStripMenuItem.Text = "Letter(字母与数字)"
        '
        'Numeric数ToolStripMenuItem
        '
        Me.Numeric数ToolStripMenuItem.Name = "Numeric数ToolStripMenuItem"
        Me.Numeric数ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.Numeric数ToolStripMenuItem.Text = "Numeric(数字与正负数小数点)"
        '
        '设置ToolStripMenuItem1
        '
        Me.设置ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8})
        Me.设置ToolStripMenuItem1.Name = "设置ToolStripMenuItem1"
        Me.设置ToolStripMenuItem1.Size = New System.Drawing.Size(232, 22)
        Me.设置ToolStripMenuItem1.Text = "设置DecimalLength(列小数位)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem3.Text = "1"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem4.Text = "2"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem5.Text = "3"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem6.Text = "4"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem7.Text = "5"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(76, 22)
        Me.ToolStripMenuItem8.Text = "0"
        '
        '文本位置ToolStripMenuItem
        '
        Me.文本位置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.右ToolStripMenuItem, Me.靠左ToolStripMenuItem, Me.居中ToolStripMenuItem, Me.左上ToolStripMenuItem, Me.左上中ToolStripMenuItem, Me.上右ToolStripMenuItem, Me.默认ToolStripMenuItem, Me.下左ToolStripMenuItem, Me.下中ToolStripMenuItem, Me.下右ToolStripMenuItem})
        Me.文本位置ToolStripMenuItem.Name = "文本位置ToolStripMenuItem"
        Me.文本位置ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.文本位置ToolStripMenuItem.Text = "文本对齐位置"
        '
        '右ToolStripMenuItem
        '
        Me.右ToolStripMenuItem.Name = "右ToolStripMenuItem"
        Me.右ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.右ToolStripMenuItem.Text = "靠右"
        '
        '靠左ToolStripMenuItem
        '
        Me.靠左ToolStripMenuItem.Name = "靠左ToolStripMenuItem"
        Me.靠左ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.靠左ToolStripMenuItem.Text = "靠左"
        '
        '居中ToolStripMenuItem
        '
        Me.居中ToolStripMenuItem.Name = "居中ToolStripMenuItem"
        Me.居中ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.居中ToolStripMenuItem.Text = "居中"
        '
        '左上ToolStripMenuItem
        '
        Me.左上ToolStripMenuItem.Name = "左上ToolStripMenuItem"
        Me.左上ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.左上ToolStripMenuItem.Text = "上左"
        '
        '左上中ToolStripMenuItem
        '
        Me.左上中ToolStripMenuItem.Name = "左上中ToolStripMenuItem"
        Me.左上中ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.左上中ToolStripMenuItem.Text = "上中"
        '
        '上右ToolStripMenuItem
        '
        Me.上右ToolStripMenuItem.Name = "上右ToolStripMenuItem"
        Me.上右ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.上右ToolStripMenuItem.Text = "上右"
        '
        '默认ToolStripMenuItem
        '
        Me.默认ToolStripMenuItem.Name = "默认ToolStripMenuItem"
        Me.默认ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.默认ToolStripMenuItem.Text = "默认"
        '
        '下左ToolStripMenuItem
        '
        Me.下左ToolStripMenuItem.Name = "下左ToolStripMenuItem"
        Me.下左ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.下左ToolStripMenuItem.Text = "下左"
        '
        '下中ToolStripMenuItem
        '
        Me.下中ToolStripMenuItem.Name = "下中ToolStripMenuItem"
        Me.下中ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.下中ToolStripMenuItem.Text = "下中"
        '
        '下右ToolStripMenuItem
        '
        Me.下右ToolStripMenuItem.Name = "下右ToolStripMenuItem"
        Me.下右ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.下右ToolStripMenuItem.Text = "下右"
        '
        '文字方向ToolStripMenuItem
        '
        Me.文字方向ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.水平ToolStripMenuItem, Me.竖排ToolStripMenuItem})
        Me.文字方向ToolStripMenuItem.Name = "文字方向ToolStripMenuItem"
        Me.文字方向ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.文字方向ToolStripMenuItem.Text = "文字方向"
        '
        '水平ToolStripMenuItem
        '
        Me.水平ToolStripMenuItem.Name = "水平ToolStripMenuItem"
        Me.水平ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.水平ToolStripMenuItem.Text = "水平"
        '
        '竖排ToolStripMenuItem
        '
        Me.竖排ToolStripMenuItem.Name = "竖排ToolStripMenuItem"
        Me.竖排ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.竖排ToolStripMenuItem.Text = "竖排"
        '
        '边框ToolStripMenuItem
        '
        Me.边框ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.无边框ToolStripMenuItem, Me.左边框ToolStripMenuItem, Me.右边框ToolStripMenuItem, Me.上边框ToolStripMenuItem, Me.下边框ToolStripMenuItem, Me.正斜线ToolStripMenuItem, Me.反斜线ToolStripMenuItem, Me.内部框线ToolStripMenuItem, Me.外部框线细ToolStripMenuItem, Me.外部框线粗ToolStripMenuItem, Me.全部框线ToolStripMenuItem})
        Me.边框ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.BordersAll
        Me.边框ToolStripMenuItem.Name = "边框ToolStripMenuItem"
        Me.边框ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.边框ToolStripMenuItem.Text = "边框"
        '
        '无边框ToolStripMenuItem
        '
        Me.无边框ToolStripMenuItem.Name = "无边框ToolStripMenuItem"
        Me.无边框ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.无边框ToolStripMenuItem.Text = "无边框"
        '
        '左边框ToolStripMenuItem
        '
        Me.左边框ToolStripMenuItem.Name = "左边框ToolStripMenuItem"
        Me.左边框ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.左边框ToolStripMenuItem.Text = "左边框"
        '
        '右边框ToolStripMenuItem
        '
        Me.右边框ToolStripMenuItem.Name = "右边框ToolStripMenuItem"
        Me.右边框ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.右边框ToolStripMenuItem.Text = "右边框"
        '
        '上边框ToolStripMenuItem
        '
        Me.上边框ToolStripMenuItem.Name = "上边框ToolStripMenuItem"
        Me.上边框ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.上边框ToolStripMenuItem.Text = "上边框"
        '
        '下边框ToolStripMenuItem
        '
        Me.下边框ToolStripMenuItem.Name = "下边框ToolStripMenuItem"
        Me.下边框ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.下边框ToolStripMenuItem.Text = "下边框"
        '
        '正斜线ToolStripMenuItem
        '
        Me.正斜线ToolStripMenuItem.Name = "正斜线ToolStripMenuItem"
        Me.正斜线ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.正斜线ToolStripMenuItem.Text = "正斜线"
        '
        '反斜线ToolStripMenuItem
        '
        Me.反斜线ToolStripMenuItem.Name = "反斜线ToolStripMenuItem"
        Me.反斜线ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.反斜线ToolStripMenuItem.Text = "反斜线"
        '
        '内部框线ToolStripMenuItem
        '
        Me.内部框线ToolStripMenuItem.Name = "内部框线ToolStripMenuItem"
        Me.内部框线ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.内部框线ToolStripMenuItem.Text = "内部框线"
        '
        '外部框线细ToolStripMenuItem
        '
        Me.外部框线细ToolStripMenuItem.Name = "外部框线细ToolStripMenuItem"
        Me.外部框线细ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.外部框线细ToolStripMenuItem.Text = "外部框线（细）"
        '
        '外部框线粗ToolStripMenuItem
        '
        Me.外部框线粗ToolStripMenuItem.Name = "外部框线粗ToolStripMenuItem"
        Me.外部框线粗ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.外部框线粗ToolStripMenuItem.Text = "外部框线（粗）"
        '
        '全部框线ToolStripMenuItem
        '
        Me.全部框线ToolStripMenuItem.Name = "全部框线ToolStripMenuItem"
        Me.全部框线ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.全部框线ToolStripMenuItem.Text = "全部框线"
        '
        '文字颜色ToolStripMenuItem
        '
        Me.文字颜色ToolStripMenuItem.Name = "文字颜色ToolStripMenuItem"
        Me.文字颜色ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.文字颜色ToolStripMenuItem.Text = "文字颜色"
        '
        '背景颜色ToolStripMenuItem
        '
        Me.背景颜色ToolStripMenuItem.Image = CType(resources.GetObject("背景颜色ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.背景颜色ToolStripMenuItem.Name = "背景颜色ToolStripMenuItem"
        Me.背景颜色ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.背景颜色ToolStripMenuItem.Text = "背景颜色"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(229, 6)
        '
        '设置自动换行ToolStripMenuItem
        '
        Me.设置自动换行ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.EndOfLine
        Me.设置自动换行ToolStripMenuItem.Name = "设置自动换行ToolStripMenuItem"
        Me.设置自动换行ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.设置自动换行ToolStripMenuItem.Text = "设置文本自动换行"
        '
        '取消文本自动换行ToolStripMenuItem
        '
        Me.取消文本自动换行ToolStripMenuItem.Name = "取消文本自动换行ToolStripMenuItem"
        Me.取消文本自动换行ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.取消文本自动换行ToolStripMenuItem.Text = "取消文本自动换行"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(229, 6)
        '
        '设置单元格可打印ToolStripMenuItem
        '
        Me.设置单元格可打印ToolStripMenuItem.Name = "设置单元格可打印ToolStripMenuItem"
        Me.设置单元格可打印ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.设置单元格可打印ToolStripMenuItem.Text = "设置单元格可打印"
        '
        '设置单元格不可打印ToolStripMenuItem
        '
        Me.设置单元格不可打印ToolStripMenuItem.Name = "设置单元格不可打印ToolStripMenuItem"
        Me.设置单元格不可打印ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.设置单元格不可打印ToolStripMenuItem.Text = "设置单元格不可打印"
        '
        '插入图表ToolStripMenuItem
        '
        Me.插入图表ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.ChartInsert
        Me.插入图表ToolStripMenuItem.Name = "插入图表ToolStripMenuItem"
        Me.插入图表ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.插入图表ToolStripMenuItem.Text = "图表操作"
        '
        '批注ToolStripMenuItem
        '
        Me.批注ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.ShowNotesPage
        Me.批注ToolStripMenuItem.Name = "批注ToolStripMenuItem"
        Me.批注ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.批注ToolStripMenuItem.Text = "批注"
        '
        '有效显示范围指定ToolStripMenuItem
        '
        Me.有效显示范围指定ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.VisibilityVisible
        Me.有效显示范围指定ToolStripMenuItem.Name = "有效显示范围指定ToolStripMenuItem"
        Me.有效显示范围指定ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.有效显示范围指定ToolStripMenuItem.Text = "有效显示范围指定"
        '
        '对应名称关系ToolStripMenuItem
        '
        Me.对应名称关系ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.TextAlignLetterJustify
        Me.对应名称关系ToolStripMenuItem.Name = "对应名称关系ToolStripMenuItem"
        Me.对应名称关系ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.对应名称关系ToolStripMenuItem.Text = "对应名称关系"
        '
        '公式设置工具ToolStripMenuItem
        '
        Me.公式设置工具ToolStripMenuItem.Image = CType(resources.GetObject("公式设置工具ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.公式设置工具ToolStripMenuItem.Name = "公式设置工具ToolStripMenuItem"
        Me.公式设置工具ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.公式设置工具ToolStripMenuItem.Text = "公式设置工具"
        '
        '帮助HToolStripMenuItem
        '
        Me.帮助HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.模板说明ToolStripMenuItem})
        Me.帮助HToolStripMenuItem.Name = "帮助HToolStripMenuItem"
        Me.帮助HToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.帮助HToolStripMenuItem.Text = "帮助(&H)"
        '
        '模板说明ToolStripMenuItem
        '
        Me.模板说明ToolStripMenuItem.Name = "模板说明ToolStripMenuItem"
        Me.模板说明ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.模板说明ToolStripMenuItem.Text = "模板表填报要求"
        '
        '窗口WToolStripMenuItem
        '
        Me.窗口WToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.冻结窗口ToolStripMenuItem, Me.公式表ToolStripMenuItem, Me.关联表ToolStripMenuItem})
        Me.窗口WToolStripMenuItem.Name = "窗口WToolStripMenuItem"
        Me.窗口WToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.窗口WToolStripMenuItem.Text = "窗口(&W)"
        '
        '冻结窗口ToolStripMenuItem
        '
        Me.冻结窗口ToolStripMenuItem.Name = "冻结窗口ToolStripMenuItem"
        Me.冻结窗口ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.冻结窗口ToolStripMenuItem.Text = "冻结窗口"
        '
        '公式表ToolStripMenuItem
        '
        Me.公式表ToolStripMenuItem.Name = "公式表ToolStripMenuItem"
        Me.公式表ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.公式表ToolStripMenuItem.Text = "公式表"
        Me.公式表ToolStripMenuItem.Visible = False
        '
        '关联表ToolStripMenuItem
        '
        Me.关联表ToolStripMenuItem.Name = "关联表ToolStripMenuItem"
        Me.关联表ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.关联表ToolStripMenuItem.Text = "关联表"
        Me.关联表ToolStripMenuItem.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(74, 49)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 22)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "√"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(109, 49)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(29, 22)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "="
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(138, 50)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(682, 21)
        Me.TextBox1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(846, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "  最下"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton7, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripButton11, Me.ToolStripButton16, Me.ToolStripButton14, Me.ToolStripSplitButton1, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripDropDownButton1, Me.ToolStripDropDownButton2, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton15, Me.ToolStripButton17, Me.ToolStripButton18})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(968, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.DropDown = Me.ContextMenuStrip3
        Me.ToolStripButton7.Image = Global.baobiao.My.Resources.Resources.SaveAndClose
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton7.Text = "保存"
        Me.ToolStripButton7.ToolTipText = "保存数据"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.保存数据ToolStripMenuItem, Me.保存ToolStripMenuItem1, Me.保存我的公式ToolStripMenuItem1})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.OwnerItem = Me.ToolStripButton7
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(143, 70)
        '
        '保存数据ToolStripMenuItem
        '
        Me.保存数据ToolStripMenuItem.Image = Global.baobiao.My.Resources.Resources.SaveAndClose
        Me.保存数据ToolStripMenuItem.Name = "保存数据ToolStripMenuItem"
        Me.保存数据ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.保存数据ToolStripMenuItem.Text = "保存数据"
        '
        '保存ToolStripMenuItem1
        '
        Me.保存ToolStripMenuItem1.Image = Global.baobiao.My.Resources.Resources.SaveSelectionToHeaderGallery
        Me.保存ToolStripMenuItem1.Name = "保存ToolStripMenuItem1"
        Me.保存ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.保存ToolStripMenuItem1.Text = "仅保存为格式"
        '
        '保存我的公式ToolStripMenuItem1
        '
        Me.保存我的公式ToolStripMenuItem1.Image = Global.baobiao.My.Resources.Resources.SaveAndNew
        Me.保存我的公式ToolStripMenuItem1.Name = "保存我的公式ToolStripMenuItem1"
        Me.保存我的公式ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.保存我的公式ToolStripMenuItem1.Text = "保存我的公式"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.表间取精ToolStripMenuItem, Me.常ToolStripMenuItem})
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(82, 22)
        Me.ToolStripButton5.Text = "公式向导"
        '
        '表间取精ToolStripMenuItem
        '
        Me.表间取精ToolStripMenuItem.Name = "表间取精ToolStripMenuItem"
        Me.表间取精ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.表间取精ToolStripMenuItem.Text = "表间取数"
        '
        '常ToolStripMenuItem
        '
        Me.常ToolStripMenuItem.Name = "常ToolStripMenuItem"
        Me.常ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.常ToolStripMenuItem.Text = "常用公式"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripButton6.Text = "打开引用的表"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.取消合并ToolStripMenuItem1, Me.左右合并ToolStripMenuItem, Me.上下合并ToolStripMenuItem})
        Me.ToolStripButton8.Image = Global.baobiao.My.Resources.Resources.MergeCenter
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripButton8.Text = "合并单元格"
        Me.ToolStripButton8.Visible = False
        '
        '取消合并ToolStripMenuItem1
        '
        Me.取消合并ToolStripMenuItem1.Name = "取消合并ToolStripMenuItem1"
        Me.取消合并ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.取消合并ToolStripMenuItem1.Text = "取消合并"
        '
        '左右合并ToolStripMenuItem
        '
        Me.左右合并ToolStripMenuItem.Name = "左右合并ToolStripMenuItem"
        Me.左右合并ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.左右合并ToolStripMenuItem.Text = "左右合并"
        '
        '上下合并ToolStripMenuItem
        '
        Me.上下合并ToolStripMenuItem.Name = "上下合并ToolStripMenuItem"
        Me.上下合并ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.上下合并ToolStripMenuItem.Text = "上下合并"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "居左"
        Me.ToolStripButton9.Visible = False
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton10.Text = "居中"
        Me.ToolStripButton10.Visible = False
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton11.Text = "居右"
        Me.ToolStripButton11.Visible = False
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = Global.baobiao.My.Resources.Resources.EndOfLine
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton16.Text = "选定格自动换行"
        Me.ToolStripButton16.Visible = False
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.右填充ToolStripMenuItem, Me.下填充ToolStripMenuItem})
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripButton14.Text = "下填充"
        '
        '右填充ToolStripMenuItem
        '
        Me.右填充ToolStripMenuItem.Image = CType(resources.GetObject("右填充ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.右填充ToolStripMenuItem.Name = "右填充ToolStripMenuItem"
        Me.右填充ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.右填充ToolStripMenuItem.Text = "右填充"
        '
        '下填充ToolStripMenuItem
        '
        Me.下填充ToolStripMenuItem.Image = CType(resources.GetObject("下填充ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.下填充ToolStripMenuItem.Name = "下填充ToolStripMenuItem"
        Me.下填充ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.下填充ToolStripMenuItem.Text = "下填充"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDown = Me.ContextMenuStrip2
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(61, 22)
        Me.ToolStripSplitButton1.Text = "标记"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.标可改ToolStripMenuItem, Me.标公式ToolStripMenuItem, Me.标记ToolStripMenuItem, Me.汇总ToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.OwnerItem = Me.ToolStripSplitButton1
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(119, 92)
        '
        '标可改ToolStripMenuItem
        '
        Me.标可改ToolStripMenuItem.Name = "标可改ToolStripMenuItem"
        Me.标可改ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.标可改ToolStripMenuItem.Text = "标记可改"
        '
        '标公式ToolStripMenuItem
        '
        Me.标公式ToolStripMenuItem.Name = "标公式ToolStripMenuItem"
        Me.标公式ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.标公式ToolStripMenuItem.Text = "标记公式"
        '
        '标记ToolStripMenuItem
        '
        Me.标记ToolStripMenuItem.Name = "标记ToolStripMenuItem"
        Me.标记ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.标记ToolStripMenuItem.Text = "标记别名"
        '
        '汇总ToolStripMenuItem
        '
        Me.汇总ToolStripMenuItem.Name = "汇总ToolStripMenuItem"
        Me.汇总ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.汇总ToolStripMenuItem.Text = "汇总"
        Me.汇总ToolStripMenuItem.Visible = False
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.无边框ToolStripMenuItem1, Me.外边框粗ToolStripMenuItem})
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(70, 22)
        Me.ToolStripButton12.Text = "全框线"
        Me.ToolStripButton12.Visible = False
        '
        '无边框ToolStripMenuItem1
        '
        Me.无边框ToolStripMenuItem1.Image = CType(resources.GetObject("无边框ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.无边框ToolStripMenuItem1.Name = "无边框ToolStripMenuItem1"
        Me.无边框ToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.无边框ToolStripMenuItem1.Text = "无边框"
        '
        '外边框粗ToolStripMenuItem
        '
        Me.外边框粗ToolStripMenuItem.Image = CType(resources.GetObject("外边框粗ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.外边框粗ToolStripMenuItem.Name = "外边框粗ToolStripMenuItem"
        Me.外边框粗ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.外边框粗ToolStripMenuItem.Text = "外边框（粗）"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.取消标记完成ToolStripMenuItem})
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(106, 22)
        Me.ToolStripButton13.Text = "标记工作完成"
        '
        '取消标记完成ToolStripMenuItem
        '
        Me.取消标记完成ToolStripMenuItem.Image = CType(resources.GetObject("取消标记完成ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.取消标记完成ToolStripMenuItem.Name = "取消标记完成ToolStripMenuItem"
        Me.取消标记完成ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.取消标记完成ToolStripMenuItem.Text = "取消标记完成"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.行上移ToolStripMenuItem, Me.行下移ToolStripMenuItem, Me.列左移ToolStripMenuItem, Me.列右移ToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(66, 22)
        Me.ToolStripDropDownButton1.Text = "行列移动"
        Me.ToolStripDropDownButton1.Visible = False
        '
        '行上移ToolStripMenuItem
        '
        Me.行上移ToolStripMenuItem.Name = "行上移ToolStripMenuItem"
        Me.行上移ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.行上移ToolStripMenuItem.Text = "行上移"
        '
        '行下移ToolStripMenuItem
        '
        Me.行下移ToolStripMenuItem.Name = "行下移ToolStripMenuItem"
        Me.行下移ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.行下移ToolStripMenuItem.Text = "行下移"
        '
        '列左移ToolStripMenuItem
        '
        Me.列左移ToolStripMenuItem.Name = "列左移ToolStripMenuItem"
        Me.列左移ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.列左移ToolStripMenuItem.Text = "列左移"
        '
        '列右移ToolStripMenuItem
        '
        Me.列右移ToolStripMenuItem.Name = "列右移ToolStripMenuItem"
        Me.列右移ToolStripMenuItem.Size = New System.Drawing.Size(106, 22)
        Me.列右移ToolStripMenuItem.Text = "列右移"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.加粗ToolStripMenuItem, Me.取消加粗ToolStripMenuItem})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton2.Text = "字体"
        Me.ToolStripDropDownButton2.Visible = False
        '
        '加粗ToolStripMenuItem
        '
        Me.加粗ToolStripMenuItem.Image = CType(resources.GetObject("加粗ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.加粗ToolStripMenuItem.Name = "加粗ToolStripMenuItem"
        Me.加粗ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.加粗ToolStripMenuItem.Text = "加粗"
        '
        '取消加粗ToolStripMenuItem
        '
        Me.取消加粗ToolStripMenuItem.Name = "取消加粗ToolStripMenuItem"
        Me.取消加粗ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.取消加粗ToolStripMenuItem.Text = "取消加粗"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "打开系统计算器"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.ToolTipText = "附件"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = Global.baobiao.My.Resources.Resources.ChartInsert
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "图表"
        Me.ToolStripButton3.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "引用格"
        Me.ToolStripButton4.ToolTipText = "引用格(Ctrl+D)"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton15.Text = "背景色"
        Me.ToolStripButton15.Visible = False
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = Global.baobiao.My.Resources.Resources.AddInsMenu
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton17.Text = "透视查询"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = Global.baobiao.My.Resources.Resources.ViewWebLayoutView
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton18.Text = "浏览模式"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-2, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Tag = "上提示"
        Me.Label2.Text = "提示"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Location = New System.Drawing.Point(53, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 42)
        Me.Panel1.TabIndex = 9
        Me.Panel1.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(179, 7)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(71, 24)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "退出浏览"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(256, 11)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(321, 20)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(85, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(71, 24)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "前进"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(7, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(71, 24)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "后退"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(5, 69)
        Me.TextBox2.MaxLength = 25
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(98, 21)
        Me.TextBox2.TabIndex = 11
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Location = New System.Drawing.Point(599, 376)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(255, 14)
        Me.TextBox3.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(830, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label3"
        '
        'Timer3
        '
        Me.Timer3.Interval = 1
        '
        '提示保存
        '
        Me.提示保存.Interval = 10
        '
        'Lab提示保存
        '
        Me.Lab提示保存.BackColor = System.Drawing.Color.White
        Me.Lab提示保存.Font = New System.Drawing.Font("宋体", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Lab提示保存.ForeColor = System.Drawing.Color.Blue
        Me.Lab提示保存.Image = Global.baobiao.My.Resources.Resources.保存
        Me.Lab提示保存.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab提示保存.Location = New System.Drawing.Point(201, 363)
        Me.Lab提示保存.Name = "Lab提示保存"
        Me.Lab提示保存.Size = New System.Drawing.Size(662, 135)
        Me.Lab提示保存.TabIndex = 15
        Me.Lab提示保存.Text = "数据正通过网络进行保存...." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "请不要强行" & _
            "退出系统,否则数据会丢失。"
        Me.Lab提示保存.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lab提示保存.Visible = False
        '
        'Grid2
        '
        Me.Grid2.CheckedImage = CType(resources.GetObject("Grid2.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid2.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid2.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid2.Location = New System.Drawing.Point(772, 336)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.Size = New System.Drawing.Size(184, 162)
        Me.Grid2.TabIndex = 7
        Me.Grid2.UncheckedImage = CType(resources.GetObject("Grid2.UncheckedImage"), System.Drawing.Bitmap)
        Me.Grid2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.baobiao.My.Resources.Resources.Risks
        Me.PictureBox1.Location = New System.Drawing.Point(15, 50)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Grid记录别名
        '
        Me.Grid记录别名.CheckedImage = CType(resources.GetObject("Grid记录别名.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid记录别名.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid记录别名.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid记录别名.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid记录别名.Location = New System.Drawing.Point(824, 156)
        Me.Grid记录别名.Name = "Grid记录别名"
        Me.Grid记录别名.Size = New System.Drawing.Size(39, 80)
        Me.Grid记录别名.TabIndex = 10
        Me.Grid记录别名.UncheckedImage = CType(resources.GetObject("Grid记录别名.UncheckedImage"), System.Drawing.Bitmap)
        Me.Grid记录别名.Visible = False
        '
        'Grid1
        '
        Me.Grid1.BackColorBkg = System.Drawing.Color.White
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(15, 69)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(788, 500)
        Me.Grid1.TabIndex = 0
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Grid3
        '
        Me.Grid3.CheckedImage = CType(resources.GetObject("Grid3.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid3.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid3.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid3.Location = New System.Drawing.Point(196, 83)
        Me.Grid3.Name = "Grid3"
        Me.Grid3.Size = New System.Drawing.Size(600, 258)
        Me.Grid3.TabIndex = 8
        Me.Grid3.UncheckedImage = CType(resources.GetObject("Grid3.UncheckedImage"), System.Drawing.Bitmap)
        Me.Grid3.Visible = False
        '
        'ShowTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 563)
        Me.Controls.Add(Me.Lab提示保存)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Grid2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Grid记录别名)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Grid3)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ShowTab"
        Me.Text = "ShowTab"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Digital只数字ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Letter字母与数字ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Numeric数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Private components As System.ComponentModel.IContainer
    Friend WithEvents 上边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 刷新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 刷新ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反斜线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消合并ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 只打开格式文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 右ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 右边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 合并单元格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 向下ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 向右ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 填充ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 字体ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 居中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 属性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 左边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印预览ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文本位置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 无边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查看VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 格式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 正斜线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 清除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置为数值格式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置列数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置行数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输出到ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输出到PDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 输出到htmlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 边框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 选择的内容ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 靠左ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 页面设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
