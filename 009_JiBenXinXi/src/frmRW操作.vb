''' <summary>
''' Details of one project (项目明细维护) through XiangMuWeiHuLei: code, name; the category's rule
''' (XiangMuFenLei.Zhi1) numbers them. 保存 adds unless a row was opened with 修改.
''' </summary>
Public Class frmRW操作
    ''' <summary>
    ''' Supplies the current account set and entity, which are stamped on every saved detail row.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    Dim bxm As XiangMuWeiHuLei
    ''' <summary>
    ''' The category key from the constructor; Load uses it to build bxm and to read the category's
    ''' numbering rule, and 保存 writes it to XiangMuName.
    ''' </summary>
    Dim bxmid As String
    Dim bxima As New fuzhudll.Frm图片()
    ''' <summary>
    ''' Empty means 保存 adds a row; 修改 sets it, and 新增 or deleting that same row clears it.
    ''' </summary>
    Dim blsjl As String = "" '修改中的明细bid

    Public Sub New(ByVal xmID As String)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        bxmid = xmID
    End Sub

    Private Sub frmRW操作_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bxm is assigned only here, so every button handler depends on Load having run first.
        bxm = New XiangMuWeiHuLei(bxmid, "")
        Dim r As DataRow = New XiangMu().Rrow(bxmid)
        ' A category row with a non-empty Zhi1 overrides the numbering rule; a missing row or an
        ' empty Zhi1 keeps the rule that XiangMuWeiHuLei set.
        If r IsNot Nothing AndAlso r("Zhi1").ToString <> "" Then bxm.bxm.Col(TongYong.TongYongData.sx属性.编号规则) = r("Zhi1").ToString
        TreeView1.ImageList = bxima.ImageList1
        bxm.bxm.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        blsjl = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Add runs only in add mode; otherwise the row that edit loaded in 修改 is overwritten
        ' through GBRow.
        If blsjl = "" Then bxm.bxm.Add()
        With bxm.bxm
            .GBRow(.Col(TongYong.TongYongData.sx属性.编号列名)) = Trim(TextBox1.Text)
            .GBRow(.Col(TongYong.TongYongData.sx属性.名称列)) = Trim(TextBox2.Text)
            ' Stamped on every save so the row stays in this project, account set and entity.
            .GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
            .GBRow("Zztid") = gllei.gShezhi公设置.G_ZhuTi
            .GBRow("XiangMuName") = bxmid
        End With
        ' update returns error text, empty on success; on failure the message is shown and the
        ' tree is not refreshed.
        Dim s As String = bxm.bxm.update("")
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        bxm.bxm.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' edit loads the row into GBRow and returns error text; blsjl changes only after it
        ' succeeds, so a failed 修改 keeps the previous mode.
        Dim s As String = bxm.bxm.edit(CStr(TreeView1.SelectedNode.Tag))
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox1.Text = bxm.bxm.GBRow(bxm.bxm.Col(TongYong.TongYongData.sx属性.编号列名))
        TextBox2.Text = bxm.bxm.GBRow(bxm.bxm.Col(TongYong.TongYongData.sx属性.名称列))
        blsjl = CStr(TreeView1.SelectedNode.Tag)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim bid As String = CStr(TreeView1.SelectedNode.Tag)
        Dim s As String = bxm.bxm.del(bid, False, "", False, TreeView1.SelectedNode.Text)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Deleting the row under edit drops back to add mode, so the next 保存 does not target a
        ' removed bid.
        If blsjl = bid Then blsjl = ""
        bxm.bxm.showTree(TreeView1)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Me.Close()
    End Sub
End Class
