Partial Class ShowTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents 内部框线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外部框线细ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外部框线粗ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全部框线ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文字颜色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 背景颜色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 设置自动换行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消文本自动换行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 设置单元格可打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置单元格不可打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 窗口WToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 冻结窗口ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公式标记颜色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 公式向导ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打开引用的表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标记外表取数单元格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Grid3 As FlexCell.Grid
    Friend WithEvents 浏览模式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出浏览模式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents 冻结窗口ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents 批注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存我的公式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 字体ToolStripMenuItemClickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据透视ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 共享ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 勾稽关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 审核ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Grid记录别名 As FlexCell.Grid
End Class
