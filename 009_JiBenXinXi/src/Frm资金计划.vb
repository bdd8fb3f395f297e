' Form that maintains fund-plan setting records shown in a tree. Load builds the data object and
' fills the tree. Selecting a node and pressing Button2 loads that record into the text boxes,
' Button1 writes the boxes back, and Button3 deletes the selected node's record. The field b_bh
' links the buttons: while it is empty, Button1 adds a new row, and once Button2 has set it,
' Button1 saves over the row Button2 loaded.
Imports gl
Imports TongYong
Imports fuzhudll
Partial Public Class Frm资金计划

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Replaced in Load, so the buttons depend on Load having run first.
    ''' </summary>
    Dim bty As New TongYongData("")
    Dim gllei As New gl.gl(True)
    Dim b_bh As String
    Dim bFrmTuPian As New Frm图片

    Private Sub Frm资金计划_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Rebuilds bty over the rows GetTab returns for 资金计划设置, naming shuxing and zhi as its
        ' columns.
        bty = New TongYongData(bty.GetTab("资金计划设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        ' Scopes the data to the current account set and subject, the same zhangtao and Zztid
        ' values Button1 writes into each row.
        bty.Col(TongYongData.sx属性.zu) = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "'"
        bty.showTree(TreeView1)
        TreeView1.ImageList = bFrmTuPian.ImageList1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An empty b_bh means no record was loaded through Button2, so a new row is appended and
        ' GBRow then writes to it.
        If b_bh = "" Then
            bty.Add()
        End If
        bty.GBRow("bianhao") = TextBox1.Text
        bty.GBRow("Name") = TextBox2.Text
        bty.GBRow("xinghao") = TextBox3.Text
        bty.GBRow("jiliang") = TextBox4.Text
        bty.GBRow("Beizhu") = TextBox5.Text
        bty.GBRow("Name2") = TextBox6.Text

        bty.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        bty.GBRow("Zztid") = gllei.gShezhi公设置.G_ZhuTi
        Dim ybtext As String
        ' A non-empty return is a message to show the user.
        ybtext = bty.update("")
        If ybtext <> "" Then MsgBox(ybtext, MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not TreeView1.SelectedNode Is Nothing Then

            Dim Ybtext As String
            ' Positions GBRow on the row keyed by the node's Tag; a non-empty result is an error
            ' text, and the boxes are left unchanged.
            Ybtext = bty.edit(CStr(TreeView1.SelectedNode.Tag))
            If Ybtext <> "" Then
                MsgBox(Ybtext, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "提示")
                Exit Sub
            End If

            TextBox1.Text = bty.GBRow("bianhao")
            TextBox2.Text = bty.GBRow("name")
            TextBox3.Text = bty.GBRow("xinghao")
            TextBox4.Text = bty.GBRow("jiliang")
            TextBox5.Text = bty.GBRow("Beizhu")
            TextBox6.Text = bty.GBRow("Name2")
            ' Set only after a successful load, so the next Button1 click overwrites this row
            ' instead of adding one.
            b_bh = CStr(TreeView1.SelectedNode.Tag)
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Not TreeView1.SelectedNode Is Nothing Then


            Dim Ybtext As String
            ' The node text is passed along with the key.
            Ybtext = bty.del(CStr(TreeView1.SelectedNode.Tag), False, "", False, TreeView1.SelectedNode.Text)
            If Ybtext <> "" Then MsgBox(Ybtext, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "提示")

        End If

    End Sub
End Class
