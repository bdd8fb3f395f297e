Partial Class ShowTab
    Inherits System.Windows.Forms.Form

    Friend WithEvents 公式表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关联表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查找死循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表间取数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 标可改ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标公式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标记ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents 别名整理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents 文字方向ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 水平ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 竖排ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents 取消合并ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 行上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 行下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列左移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列右移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 右填充ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下填充ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 加粗ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消加粗ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 取消标记完成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 无边框ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 外边框粗ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 表间取精ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents 保存ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存我的公式ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
