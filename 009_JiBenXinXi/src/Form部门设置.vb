''' <summary>
''' Departments of the current accounting entity (table ztdanwei) through bumenlei; the code rule
''' is the account set's 编码规则/部门.
''' </summary>
Public Class Form部门设置
    ''' <summary>
    ''' Supplies gShezhi公设置, whose G_ZhuTi (current accounting entity) and G_ZhuTiName every handler
    ''' here passes to bumenlei or shows in the title.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Created only in Load with the current entity, so the toolbar handlers depend on Load having
    ''' run first.
    ''' </summary>
    Dim bmlei As bumenlei
    ''' <summary>
    ''' Used only to lend its ImageList1 to the tree.
    ''' </summary>
    Dim bxima As New fuzhudll.Frm图片()
    ''' <summary>
    ''' "" means the next save adds a department; a bid means the next save edits that department.
    ''' The edit button sets it, the new button clears it, and deleting the same department clears
    ''' it.
    ''' </summary>
    Dim blsjl As String = "" '修改中的部门bid

    Private Sub Form部门设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bmlei = New bumenlei(gllei.gShezhi公设置.G_ZhuTi)
        TreeView1.ImageList = bxima.ImageList1
        ' The nodes' Tag is read back as the department bid by the edit and delete buttons.
        bmlei.ShowTree(TreeView1, gllei.gShezhi公设置.G_ZhuTi)
        Me.Text = "部门设置 - " & gllei.gShezhi公设置.G_ZhuTiName
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Clearing blsjl switches the next save to adding.
        blsjl = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        CheckBox1.Checked = False
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The 封存 flag is stored as "1" or "0"; the edit button restores the check box by comparing
        ' with "1".
        Dim fc As String = IIf(CheckBox1.Checked, "1", "0")
        Dim s As String
        If blsjl = "" Then
            ' Code and name are trimmed; the remark is kept as typed.
            s = bmlei.Add(Trim(TextBox1.Text), Trim(TextBox2.Text), TextBox3.Text, fc, gllei.gShezhi公设置.G_ZhuTi)
        Else
            s = bmlei.edit(blsjl, Trim(TextBox1.Text), Trim(TextBox2.Text), TextBox3.Text, fc, gllei.gShezhi公设置.G_ZhuTi)
        End If
        ' A non-empty result is the reason the save failed. The tree is left as it was and blsjl
        ' is kept, so the user can correct the fields and save again.
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        bmlei.ShowTree(TreeView1, gllei.gShezhi公设置.G_ZhuTi)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' Nothing means the row has gone since the tree was drawn, for example after another user
        ' deleted it.
        Dim r As DataRow = bmlei.Rrow(CStr(TreeView1.SelectedNode.Tag), gllei.gShezhi公设置.G_ZhuTi)
        If r Is Nothing Then MsgBox("想要修改的内容已不存在！", MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox1.Text = r("bh").ToString
        TextBox2.Text = r("Name").ToString
        TextBox3.Text = r("Beizhu").ToString
        CheckBox1.Checked = (r("fengcui").ToString = "1")
        ' Edit mode is set only after the boxes are filled from the row.
        blsjl = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        Dim s As String = bmlei.del(bid, gllei.gShezhi公设置.G_ZhuTi, TreeView1.SelectedNode.Text)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Returns to add mode, so a later save does not edit a department that no longer exists.
        If blsjl = bid Then blsjl = ""
        bmlei.ShowTree(TreeView1, gllei.gShezhi公设置.G_ZhuTi)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
