Imports TongYong
''' <summary>
''' Customers and suppliers of the current account set (table keshang, datatab module 客商设置)
''' through TongYongData. The code rule is the account set's 编码规则/客商 when one is set.
''' </summary>
Public Class Frm客商
    ''' <summary>
    ''' Wraps the datatab module 客商设置 and holds the current row (GBRow) that the save button fills
    ''' and the edit button reads.
    ''' </summary>
    Dim bty As TongYongData
    Dim gllei As New gl.gl(True)
    Dim bxima As New fuzhudll.Frm图片()
    ''' <summary>
    ''' "" means the next save first calls bty.Add to start a new row; a bid means the row loaded by
    ''' bty.edit is overwritten.
    ''' </summary>
    Dim b_bh As String = "" '修改中的客商bid

    Private Sub Frm客商_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bty = New TongYongData("客商设置")
        ' Limits the rows to the current account set. Single quotes are doubled so that a quote in
        ' the set's code cannot end the SQL literal; for example a'b becomes 'a''b'.
        bty.Col(TongYongData.sx属性.[Where]) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "'"
        Dim gz As String = gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", "客商", "zhi1")
        ' The rule is set only when one is stored; otherwise the property keeps whatever
        ' TongYongData already holds.
        If gz <> "" Then bty.Col(TongYongData.sx属性.编号规则) = gz
        TreeView1.ImageList = bxima.ImageList1
        bty.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        b_bh = ""
        ' All seven input boxes are cleared, and b_bh is reset so that the next save adds a new
        ' row.
        For Each t As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
            t.Text = ""
        Next
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' In edit mode no new row is started, so the assignments below overwrite the row that
        ' bty.edit loaded.
        If b_bh = "" Then bty.Add()
        bty.GBRow("bianhao") = Trim(TextBox1.Text)
        bty.GBRow("name") = Trim(TextBox2.Text)
        bty.GBRow("leixing") = TextBox3.Text
        bty.GBRow("lianxiren") = TextBox4.Text
        bty.GBRow("dianhua") = TextBox5.Text
        bty.GBRow("dizhi") = TextBox6.Text
        bty.GBRow("beizhu") = TextBox7.Text
        ' zhujima is derived from the trimmed name by gllei.ts.PY on every save, so it follows
        ' changes to the name.
        bty.GBRow("zhujima") = gllei.ts.PY(Trim(TextBox2.Text))
        ' Written on every save so the row matches the Where filter set in Load and appears in the
        ' tree.
        bty.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        ' A non-empty result is the message shown; the tree is then not reloaded, and the typed
        ' values stay in place.
        Dim s As String = bty.update("")
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        bty.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' Loads the row with this bid into GBRow; a non-empty result stops the handler before the
        ' boxes or b_bh change.
        Dim s As String = bty.edit(CStr(TreeView1.SelectedNode.Tag))
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox1.Text = bty.GBRow("bianhao")
        TextBox2.Text = bty.GBRow("name")
        TextBox3.Text = bty.GBRow("leixing")
        TextBox4.Text = bty.GBRow("lianxiren")
        TextBox5.Text = bty.GBRow("dianhua")
        TextBox6.Text = bty.GBRow("dizhi")
        TextBox7.Text = bty.GBRow("beizhu")
        b_bh = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        Dim s As String = bty.del(bid, False, "", False, TreeView1.SelectedNode.Text)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Returns to add mode, so a later save does not write to a deleted row.
        If b_bh = bid Then b_bh = ""
        bty.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
