''' <summary>
''' Maintains the entries of one marker category, whose name the constructor stores in GbiaoJiname,
''' and shows them in a tree. Load builds the data object over the 公共标记设置 table, restricted to the
''' current Zhangtao, the current Zztid (unless the no-subject flag is set) and the category name.
''' Edit copies the selected node's row into the text boxes and remembers its tag in blsjl. Save
''' then writes the boxes into that row, or into a newly added row when blsjl is still empty. Delete
''' asks for confirmation before it calls del.
''' </summary>
Public Class frmGG
    Dim bty As New TongYong.TongYongData("")
    Dim gllei As New gl.gl(True)
    Public GbiaoJiname As String
    Dim blsjl As String
    Dim bxima As New fuzhudll.Frm图片()
    Dim bzt不指定主体 As Boolean
    Dim bhGuiZe As String
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Buttons 5 and 6 are made visible only for the "admin" user.
        If gllei.gShezhi公设置.G_yonghu = "admin" Then Me.ToolStripButton5.Visible = True : Me.ToolStripButton6.Visible = True
        ' The field's first instance is used only to fetch the table through GetTab. It is then
        ' replaced by an instance keyed on the shuxing/zhi columns.
        bty = New TongYong.TongYongData(bty.GetTab("公共标记设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        If Not bzt不指定主体 Then
            ' Values are concatenated unescaped into the row filter.
            bty.Col(TongYong.TongYongData.sx属性.附条件) = "Zhangtao = '" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and biaojiname='" & GbiaoJiname & "'"
        Else
            bty.Col(TongYong.TongYongData.sx属性.附条件) = "Zhangtao = '" & gllei.gShezhi公设置.G_zhangTao & "'  and biaojiname='" & GbiaoJiname & "'"
        End If

        bty.Col(TongYong.TongYongData.sx属性.插入条件) = GbiaoJiname
        ' An empty rule leaves the data object's default numbering in place.
        If Not bhGuiZe = "" Then bty.Col(TongYong.TongYongData.sx属性.编号新规则) = bhGuiZe
        bty.showTree(Me.TreeView1)
        Me.Text = GbiaoJiname
        Me.TreeView1.ImageList = bxima.ImageList1
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' An empty blsjl means no row was loaded by Edit, so a new row is added. Otherwise the row
        ' from Edit is overwritten.
        If blsjl = "" Then
            bty.Add()
        End If
        bty.GBRow("Zhangtao") = gllei.gShezhi公设置.G_zhangTao
        If Not bzt不指定主体 Then bty.GBRow("Zztid") = gllei.gShezhi公设置.G_ZhuTi
        bty.GBRow("biaojiname") = GbiaoJiname
        ' zhujima is derived from the name text through PY.
        bty.GBRow("zhujima") = gllei.ts.PY(TextBox2.Text)
        bty.GBRow("Bianhao") = TextBox1.Text
        bty.GBRow("Name") = TextBox2.Text
        bty.GBRow("shuoming") = TextBox3.Text

        Dim bsss As String = bty.update("")
        If Not bsss = "" Then MsgBox(bsss, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Not Me.TreeView1.SelectedNode Is Nothing Then
            Dim bss As String = bty.edit(CStr(Me.TreeView1.SelectedNode.Tag))
            Me.TextBox1.Text = bty.GBRow("Bianhao").ToString
            Me.TextBox2.Text = bty.GBRow("Name").ToString
            Me.TextBox3.Text = bty.GBRow("shuoming").ToString
            ' Recording the tag makes the next Save modify this row instead of adding one.
            blsjl = CStr(Me.TreeView1.SelectedNode.Tag)
            If Not bss = "" Then MsgBox(bss, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Not Me.TreeView1.SelectedNode Is Nothing Then
            If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub

            Select Case GbiaoJiname
                ' Deleting a report system is refused when BaoBiaoName still has a row for this
                ' Zhangtao whose xitong equals the node tag.
                Case "账套报表体系名称"
                    Dim bdt As New DataTable
                    ' Single quotes are doubled so the values stay inside the SQL literals.
                    bdt = gllei.GetDataTable("select top 1 bid from BaoBiaoName  where Zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and xitong='" & Replace(CStr(Me.TreeView1.SelectedNode.Tag), "'", "''") & "'")
                    If bdt.Rows.Count > 0 Then MsgBox("体系下有报表，不可以删除", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示") : Exit Sub
            End Select

            Dim bss As String = bty.del(CStr(Me.TreeView1.SelectedNode.Tag), False, "", False, Me.TreeView1.SelectedNode.Text)
            If Not bss = "" Then MsgBox(bss, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Both optional arguments default to filtering by subject and keeping the default numbering.
    ''' </summary>
    Public Sub New(ByVal 标记名 As String, Optional ByVal zt不指定主体 As Boolean = False, Optional ByVal bh新规则 As String = "")
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        GbiaoJiname = 标记名
        bhGuiZe = bh新规则
        bzt不指定主体 = zt不指定主体
    End Sub

End Class
