''' <summary>
''' Accounting entities of the current account set (ztedit lei='核算主体') through
''' zhuTilei核算主体类. 保存 adds when no entity was opened with 修改, otherwise it edits that one.
''' </summary>
Public Class frm核算主体
    ''' <summary>
    ''' Source of the entity tree; ShowTree fills TreeView1, and the node Tag is the bid that Rrow
    ''' and del take.
    ''' </summary>
    Dim ztlei As New zhuTilei核算主体类
    Dim bxima As New fuzhudll.Frm图片()
    Dim blsjl As String = "" '修改中的主体bid

    Private Sub frm核算主体_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TreeView1.ImageList = bxima.ImageList1
        ztlei.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        blsjl = ""
        ' Clears all six text boxes and returns to add mode; the date picker keeps its last value.
        For Each t As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
            t.Text = ""
        Next
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim s As String
        ' add and Edit take the same fields in the same order; only code and name are trimmed, the
        ' other four boxes go as typed. Both return error text, empty on success.
        If blsjl = "" Then
            s = ztlei.add(Trim(TextBox1.Text), Trim(TextBox2.Text), TextBox3.Text, TextBox4.Text, DateTimePicker1.Value.Date, TextBox5.Text, TextBox6.Text)
        Else
            s = ztlei.Edit(blsjl, Trim(TextBox1.Text), Trim(TextBox2.Text), TextBox3.Text, TextBox4.Text, DateTimePicker1.Value.Date, TextBox5.Text, TextBox6.Text)
        End If
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ztlei.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' When Rrow returns Nothing, 修改 stops with a message and blsjl keeps its earlier value.
        Dim r As DataRow = ztlei.Rrow(CStr(TreeView1.SelectedNode.Tag))
        If r Is Nothing Then MsgBox("想要修改的内容已不存在！", MsgBoxStyle.Information, "提示") : Exit Sub
        ' Columns are not in box order: zhi8 goes to TextBox1, zhi1 to TextBox2, zhi3 to TextBox3,
        ' zhi7 to TextBox4, zhi2 to TextBox5 and zhi4 to TextBox6.
        TextBox1.Text = r("zhi8").ToString
        TextBox2.Text = r("zhi1").ToString
        TextBox3.Text = r("zhi3").ToString
        TextBox4.Text = r("zhi7").ToString
        TextBox5.Text = r("zhi2").ToString
        TextBox6.Text = r("zhi4").ToString
        ' The picker is set only when shijian parses as a date, so an empty or unparsable value
        ' leaves its current date.
        If IsDate(r("shijian").ToString) Then DateTimePicker1.Value = CDate(r("shijian").ToString)
        blsjl = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        ' blsjl is cleared only after del succeeds and only if the deleted bid was the one under
        ' edit.
        Dim s As String = ztlei.del(bid, "", TreeView1.SelectedNode.Text)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        If blsjl = bid Then blsjl = ""
        ztlei.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
