''' <summary>
''' Project categories of the current account set and entity (table XiangMuFenLei) through
''' XiangMu: name, the code rule of the category's details (Zhi1) and a remark.
''' </summary>
Public Class XianMuFenLieFrm
    ''' <summary>
    ''' Owns bty, which draws the tree; all adds, edits, deletes and lookups go through this one
    ''' instance.
    ''' </summary>
    Dim xmlei As New XiangMu
    Dim bxima As New fuzhudll.Frm图片()
    ''' <summary>
    ''' "" means the next save adds a category; a bid means it edits that category. It is set by the
    ''' edit button and cleared by the new button and by deleting the same category.
    ''' </summary>
    Dim blsjl As String = "" '修改中的类别bid

    Private Sub XianMuFenLieFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TreeView1.ImageList = bxima.ImageList1
        xmlei.bty.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        blsjl = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim s As String
        If blsjl = "" Then
            ' Unlike the other setting forms, the three texts are passed as typed, without
            ' trimming.
            s = xmlei.add(TextBox1.Text, TextBox2.Text, TextBox3.Text)
        Else
            s = xmlei.edit(blsjl, TextBox1.Text, TextBox2.Text, TextBox3.Text)
        End If
        ' A non-empty result is the failure reason; the tree is not reloaded and the current mode
        ' is kept.
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        xmlei.bty.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' Nothing means the category no longer exists.
        Dim r As DataRow = xmlei.Rrow(CStr(TreeView1.SelectedNode.Tag))
        If r Is Nothing Then MsgBox("想要修改的内容已不存在！", MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox1.Text = r("XiangMuName").ToString
        ' Zhi1 holds the code rule for this category's details.
        TextBox2.Text = r("Zhi1").ToString
        TextBox3.Text = r("beizhu").ToString
        blsjl = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        Dim s As String = xmlei.del(bid)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Returns to add mode after the category being edited is deleted.
        If blsjl = bid Then blsjl = ""
        xmlei.bty.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
