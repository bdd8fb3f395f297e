' Declares part of a Windows Forms window: the designer-held menu items, toolbar buttons, timers,
' picture box and label, plus the logic that decides whether the window may close. Closing is
' governed by two flags read from outside this part, gts退出时提示 and b提示保存. The first switches the
' exit prompt on or off, and the second marks unsaved table changes that call for confirmation.
Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

#Region "Windows 窗体设计器生成的代码 "

    Friend WithEvents 保存数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents 常ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 汇总ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 加1行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 加1列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 附件管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入图表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 左右合并ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上下合并ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存模板文件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 查找与替换ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents 引用格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 有效显示范围指定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 透视查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 帮助HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 模板说明ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴文本ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公式设置工具ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 左上ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 左上中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上右ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 默认ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下左ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下中ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下右ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name, 提示保存 is just a Timer, and Lab提示保存 is a separate Label; nothing here links
    ''' them to the b提示保存 flag used when closing.
    ''' </summary>
    Friend WithEvents 提示保存 As System.Windows.Forms.Timer
    Friend WithEvents Lab提示保存 As System.Windows.Forms.Label
    Friend WithEvents 对应名称关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
#End Region

    ''' <summary>
    ''' Runs on every close request and decides only through e.Cancel. The user is asked for
    ''' confirmation only when prompting is enabled and the table has unsaved changes.
    ''' </summary>
    Private Sub ShowTab_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When prompting is disabled, the handler returns without touching e.Cancel, so the close
        ' goes ahead as it arrived, with no dialog.
        If gts退出时提示 = True Then

        Else
            Exit Sub
        End If

        If b提示保存 = True Then
            ' The Yes/No dialog asks whether to keep closing despite unsaved changes. No keeps the
            ' form open and Yes lets it close.
            If MsgBox("您对表格的变动没有进行保存，是否继续关闭？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then
                e.Cancel = True
            Else
                ' Answering Yes sets e.Cancel to False, so the form closes even if the argument
                ' arrived with Cancel set.
                e.Cancel = False
            End If
        Else
            ' With no pending changes, e.Cancel is also cleared, so the form closes without
            ' asking.
            e.Cancel = False
        End If
    End Sub
End Class
