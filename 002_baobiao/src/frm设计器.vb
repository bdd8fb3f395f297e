''' <summary>
''' Table designer: lays out a template grid (size, merge, text) and opens/saves it as an .flx file,
''' the file TabSet uploads as a template.
''' </summary>
Public Class frm设计器
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents ToolStrip1 As New ToolStrip
    Friend WithEvents ToolStripButton1 As New ToolStripButton With {.Text = "新建"}
    Friend WithEvents ToolStripButton2 As New ToolStripButton With {.Text = "打开"}
    Friend WithEvents ToolStripButton3 As New ToolStripButton With {.Text = "保存"}
    Friend WithEvents ToolStripButton4 As New ToolStripButton With {.Text = "合并"}
    Friend WithEvents ToolStripButton5 As New ToolStripButton With {.Text = "取消合并"}

    Public Sub New()
        Me.Text = "表格设计器"
        Me.ClientSize = New Size(760, 500)
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripButton1, ToolStripButton2, ToolStripButton3, ToolStripButton4, ToolStripButton5})
        Me.Controls.Add(Grid1)
        Me.Controls.Add(ToolStrip1)
        ' A grid of 21 by 9 gives 20 by 8 editable cells plus fixed row and column 0, the same as
        ' the defaults offered by 新建.
        Grid1.Rows = 21
        Grid1.Cols = 9
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Cancelling the input box or typing non-numeric text gives Val 0, which the check below
        ' turns into no change.
        Dim r As Integer = Val(InputBox("行数", "新建", "20"))
        Dim c As Integer = Val(InputBox("列数", "新建", "8"))
        If r < 1 Or c < 1 Then Exit Sub
        ' Cutting down to the single fixed row and column first discards the old cells before the
        ' grid grows to the new size; entering 20 and 8 gives Rows 21 and Cols 9.
        Grid1.Rows = 1
        Grid1.Cols = 1
        Grid1.Rows = r + 1
        Grid1.Cols = c + 1
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim d As New OpenFileDialog With {.Filter = "表格文件|*.flx"}
        ' The whole grid, including its layout and merges, is replaced by the file's content.
        If d.ShowDialog() = DialogResult.OK Then Grid1.OpenFile(d.FileName)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim d As New SaveFileDialog With {.Filter = "表格文件|*.flx", .DefaultExt = "flx"}
        If d.ShowDialog() = DialogResult.OK Then
            ' The success message shows only when SaveFile reports success.
            If Grid1.SaveFile(d.FileName) Then MsgBox("已保存，可以在表设置中作为模板文件上传", MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' The selected block is merged into a single cell.
        Grid1.Selection.Merge()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' This splits the merged cells in the selection back apart.
        Grid1.Selection.MergeCells = False
    End Sub
End Class
