''' <summary>
''' Account-set setup (edit rows lei='帐套管理') through ZhangTaoLei: the list shows the set names;
''' choosing one loads it for editing, 新增 starts a new set.
''' </summary>
Public Class ZhangTaoSheZhi
    Dim ztlei As New ZhangTaoLei
    Dim gllei As New gl.gl(True)
    Dim bxbid As String = "" '正在修改的账套bid，空为增加

    Private Sub ZhangTaoSheZhi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ztlei.ZangTaoTable(ListBox1)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        bxbid = ztlei.getBID固定号(ListBox1.SelectedItem.ToString)
        TextBox1.Text = ListBox1.SelectedItem.ToString
        TextBox2.Text = gllei.R("帐套管理", bxbid, "zhi5")
        If ztlei.RiQi(bxbid) <> Nothing Then DateTimePicker1.Value = ztlei.RiQi(bxbid)
        CheckBox1.Checked = (ztlei.morenzhangtao = ListBox1.SelectedItem.ToString)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        bxbid = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        CheckBox1.Checked = False
        ListBox1.ClearSelected()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Trim(TextBox1.Text) = "" Then MsgBox("请指定账套名称！", MsgBoxStyle.Information, "提示") : Exit Sub
        Dim mr As String = ztlei.getBID固定号(ztlei.morenzhangtao) 'the default so far stays unless this set is ticked
        ztlei.Save(bxbid, Trim(TextBox1.Text), DateTimePicker1.Value.Date, Trim(TextBox2.Text))
        ' A new set gets its bid on save; it is looked up by name for the default flag.
        Dim bid As String = ztlei.getBID固定号(Trim(TextBox1.Text))
        ztlei.morenzhangtao = If(CheckBox1.Checked And bid <> "", bid, mr)
        ztlei.ZangTaoTable(ListBox1)
        bxbid = bid
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' 修改: same as choosing the set in the list.
        ListBox1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If bxbid = "" Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim s As String = ztlei.del(bxbid)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ToolStripButton1_Click(sender, e)
        ztlei.ZangTaoTable(ListBox1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
