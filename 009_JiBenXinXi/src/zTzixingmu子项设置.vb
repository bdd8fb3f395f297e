Imports TongYong
''' <summary>
''' Sub-items of an account-set-level project (datatab module 账套级项目维护, table
''' XiangMuMingXi, XiangMuName = zhangtaoxiangmu.bid), numbered by that project's rule.
''' </summary>
Public Class zTzixingmu子项设置
    ''' <summary>
    ''' Created in Load for module 账套级项目维护; its Where filter and numbering rule are replaced each
    ''' time a project is chosen.
    ''' </summary>
    Dim bty As TongYongData
    Dim gllei As New gl.gl(True)
    Dim bxima As New fuzhudll.Frm图片()
    ''' <summary>
    ''' Rows are in the same order as ComboBox1's items, so a combo index is also a row index here.
    ''' </summary>
    Dim bxm As New DataTable '账套级项目
    Dim b_bh As String = "" '修改中的子项bid

    Private Sub zTzixingmu子项设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bty = New TongYongData("账套级项目维护")
        TreeView1.ImageList = bxima.ImageList1
        bxm = New zhangtaoxiangmu().GetTab()
        ComboBox1.Items.Clear()
        For Each r As DataRow In bxm.Rows
            ComboBox1.Items.Add(r("xiangmuname").ToString)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which shows that project's sub-items;
        ' with no projects the tree stays empty.
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The bid of the chosen project, "" when none.
    ''' </summary>
    Private Function XmBid() As String
        If ComboBox1.SelectedIndex < 0 Then Return ""
        ' Relies on the combo order matching bxm.Rows: index 2 reads the bid of the third row.
        Return bxm.Rows(ComboBox1.SelectedIndex)("bid").ToString
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If XmBid() = "" Then Exit Sub
        ' Filters on the current account set and the chosen project, doubling any single quote
        ' inside the literals, so a value a'b becomes 'a''b'.
        bty.Col(TongYongData.sx属性.[Where]) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and XiangMuName='" & Replace(XmBid, "'", "''") & "'"
        ' The numbering rule comes from bianmaguize of the same project row.
        bty.Col(TongYongData.sx属性.编号规则) = bxm.Rows(ComboBox1.SelectedIndex)("bianmaguize").ToString
        bty.showTree(TreeView1)
        ' Switching project clears the form, so the next 保存 adds to the new project instead of
        ' editing a row of the old one.
        ToolStripButton1_Click(sender, e)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        b_bh = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If XmBid() = "" Then MsgBox("请先选择账套项目", MsgBoxStyle.Information, "提示") : Exit Sub
        ' Adds only when no sub-item is under edit; otherwise the row loaded by 修改 is overwritten.
        If b_bh = "" Then bty.Add()
        bty.GBRow("bh") = Trim(TextBox1.Text)
        bty.GBRow("name") = Trim(TextBox2.Text)
        bty.GBRow("beizhu") = TextBox3.Text
        bty.GBRow("zhujima") = gllei.ts.PY(Trim(TextBox2.Text))
        ' zhangtao and XiangMuName are stamped to match the Where filter, so the saved row shows
        ' up when the tree is reloaded.
        bty.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        bty.GBRow("XiangMuName") = XmBid()
        Dim s As String = bty.update("")
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        bty.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' b_bh is set only after edit succeeds, so a failed 修改 keeps the previous mode.
        Dim s As String = bty.edit(CStr(TreeView1.SelectedNode.Tag))
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox1.Text = bty.GBRow("bh")
        TextBox2.Text = bty.GBRow("name")
        TextBox3.Text = bty.GBRow("beizhu")
        b_bh = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        Dim s As String = bty.del(bid, False, "", False, TreeView1.SelectedNode.Text)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Deleting the sub-item under edit returns to add mode.
        If b_bh = bid Then b_bh = ""
        bty.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
