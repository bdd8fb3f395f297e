''' <summary>
''' Project maintenance: the project categories (XiangMu) as a tree; 明细维护 opens the details of
''' the chosen category in frmRW操作 (XiangMuWeiHuLei).
''' </summary>
Public Class Xiangmu项目维护
    ''' <summary>
    ''' Source of the category tree; bty.ShowTree fills TreeView1, and each node's Tag is the key
    ''' that the details dialog receives.
    ''' </summary>
    Dim xmlei As New XiangMu
    Dim bxima As New fuzhudll.Frm图片()

    Private Sub Xiangmu项目维护_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TreeView1.ImageList = bxima.ImageList1
        xmlei.bty.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If TreeView1.SelectedNode Is Nothing Then MsgBox("请选择项目类别", MsgBoxStyle.Information, "提示") : Exit Sub
        ' The node Tag becomes frmRW操作's category key; ShowDialog is modal, so this form waits
        ' until the details window is closed.
        Dim bxfrm As New frmRW操作(CStr(TreeView1.SelectedNode.Tag))
        bxfrm.Text = "项目明细维护 - " & TreeView1.SelectedNode.Text
        bxfrm.ShowDialog()
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        ' A double-click reuses the button handler, so it makes the same no-selection check.
        ToolStripButton1_Click(sender, e)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.Close()
    End Sub
End Class
