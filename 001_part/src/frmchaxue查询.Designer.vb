<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmchaxue查询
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmchaxue查询))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MeButtonS1 = New KongJian.meButtonS()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.刷新查询ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置我的查询ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Grid1 = New FlexCell.Grid()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GridShow = New FlexCell.Grid()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer汇总用 = New System.Windows.Forms.Timer(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.MeButtonS2 = New KongJian.meButtonS()
        Me.TiaoJianGrid条件筛选1 = New baobiao.TiaoJianGrid条件筛选()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.MeButtonS1)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(31, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(207, 138)
        Me.Panel1.TabIndex = 5
        '
        'MeButtonS1
        '
        Me.MeButtonS1.AutoSize = True
        Me.MeButtonS1.BackColor = System.Drawing.Color.Transparent
        Me.MeButtonS1.Location = New System.Drawing.Point(31, 3)
        Me.MeButtonS1.Name = "MeButtonS1"
        Me.MeButtonS1.Size = New System.Drawing.Size(163, 97)
        Me.MeButtonS1.TabIndex = 3
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(112, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(84, 47)
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Red
        Me.Button3.Location = New System.Drawing.Point(322, 36)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(37, 95)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "汇  总"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.刷新查询ToolStripMenuItem, Me.设置我的查询ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 48)
        '
        '刷新查询ToolStripMenuItem
        '
        Me.刷新查询ToolStripMenuItem.Name = "刷新查询ToolStripMenuItem"
        Me.刷新查询ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.刷新查询ToolStripMenuItem.Text = "刷新查询"
        '
        '设置我的查询ToolStripMenuItem
        '
        Me.设置我的查询ToolStripMenuItem.Name = "设置我的查询ToolStripMenuItem"
        Me.设置我的查询ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.设置我的查询ToolStripMenuItem.Text = "设置我的查询"
        '
        'Grid1
        '
        Me.Grid1.BackColorBkg = System.Drawing.Color.White
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.ExtendLastCol = True
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(365, 146)
        Me.Grid1.MultiSelect = False
        Me.Grid1.Name = "Grid1"
        Me.Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        Me.Grid1.Size = New System.Drawing.Size(585, 141)
        Me.Grid1.TabIndex = 2
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(615, 199)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(292, 332)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(98, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "当前内容"
        '
        'GridShow
        '
        Me.GridShow.BackColorBkg = System.Drawing.Color.White
        Me.GridShow.CheckedImage = CType(resources.GetObject("GridShow.CheckedImage"), System.Drawing.Bitmap)
        Me.GridShow.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.GridShow.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GridShow.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridShow.Location = New System.Drawing.Point(-31, 9)
        Me.GridShow.Name = "GridShow"
        Me.GridShow.Size = New System.Drawing.Size(167, 78)
        Me.GridShow.TabIndex = 14
        Me.GridShow.UncheckedImage = CType(resources.GetObject("GridShow.UncheckedImage"), System.Drawing.Bitmap)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(147, 317)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GridShow)
        Me.SplitContainer1.Size = New System.Drawing.Size(421, 176)
        Me.SplitContainer1.SplitterDistance = 349
        Me.SplitContainer1.TabIndex = 15
        Me.SplitContainer1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 27)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "返回"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Timer汇总用
        '
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinkLabel1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.White
        Me.LinkLabel1.LinkColor = System.Drawing.Color.White
        Me.LinkLabel1.Location = New System.Drawing.Point(233, 570)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(97, 14)
        Me.LinkLabel1.TabIndex = 18
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "打开我的报表"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinkLabel2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.White
        Me.LinkLabel2.Location = New System.Drawing.Point(145, 275)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(92, 14)
        Me.LinkLabel2.TabIndex = 19
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "导出为Excel"
        Me.LinkLabel2.Visible = False
        '
        'MeButtonS2
        '
        Me.MeButtonS2.AutoScroll = True
        Me.MeButtonS2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.MeButtonS2.Location = New System.Drawing.Point(743, 25)
        Me.MeButtonS2.Name = "MeButtonS2"
        Me.MeButtonS2.Size = New System.Drawing.Size(207, 185)
        Me.MeButtonS2.TabIndex = 12
        Me.MeButtonS2.Visible = False
        '
        'TiaoJianGrid条件筛选1
        '
        Me.TiaoJianGrid条件筛选1.Location = New System.Drawing.Point(365, 36)
        Me.TiaoJianGrid条件筛选1.Name = "TiaoJianGrid条件筛选1"
        Me.TiaoJianGrid条件筛选1.Size = New System.Drawing.Size(372, 104)
        Me.TiaoJianGrid条件筛选1.TabIndex = 1
        Me.TiaoJianGrid条件筛选1.Visible = False
        '
        'frmchaxue查询
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 622)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MeButtonS2)
        Me.Controls.Add(Me.TiaoJianGrid条件筛选1)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmchaxue查询"
        Me.Text = "数据查询"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TiaoJianGrid条件筛选1 As baobiao.TiaoJianGrid条件筛选
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents MeButtonS1 As KongJian.meButtonS
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 刷新查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置我的查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeButtonS2 As KongJian.meButtonS
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridShow As FlexCell.Grid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer汇总用 As System.Windows.Forms.Timer
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
End Class
