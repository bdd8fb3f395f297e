' Maintains command records for the main interface, one command group at a time, where the group
' is the one picked in ComboBox1. Button5_Click rebuilds the shared bMl data object for that group
' and fills TreeView1 from it. Picking a node and pressing Button3 loads that record into the text
' boxes and switches to edit mode. Button1 then saves the form as an add or an edit, depending on
' whether Label7 reads "增加" or "修改". bEditbid holds the bid of the record being edited.
Imports System.IO.File
Imports System.IO.Path

Public Class ml命令设置
    Dim b_lj As String = System.Windows.Forms.Application.StartupPath
    Dim gl As New gl.gl(True)
    ''' <summary>
    ''' Replaced by every Button5_Click, so it always reflects the currently selected group; all
    ''' reads, saves and deletes go through it.
    ''' </summary>
    Dim bMl As TongYong.TongYong数据
    ''' <summary>
    ''' Empty in add mode; set from the selected node's Tag when a record is loaded for editing.
    ''' </summary>
    Dim bEditbid As String = ""

    ''' <summary>
    ''' Setting SelectedIndex can also raise SelectedIndexChanged, which reloads the tree as well.
    ''' </summary>
    Private Sub ml命令设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = 0
        Button5_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The check box maps to the xingzhi column: checked gives "1", unchecked gives "2".
    ''' </summary>
    Public Function bxz性质() As String
        bxz性质 = "1"
        If CheckBox1.Checked = True Then
            bxz性质 = "1"
        Else
            bxz性质 = "2"
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bBool As String = ""
        If Label7.Text = "增加" Then
            ' Values are joined with "<,>|^" in the same order as the column lists given to the
            ' constructor in Button5_Click. The first group fills jiemian, zhu and xingzhi. The
            ' second fills the six columns from zhixingbianhao to zhujima.
            bBool = bMl.Add(TextBox1.Text, TextBox2.Text, "主界面<,>|^" & ComboBox1.Text & "<,>|^" & bxz性质(), TextBox3.Text & "<,>|^" & TextBox4.Text & "<,>|^" & TextBox5.Text & "<,>|^" & TextBox6.Text & "<,>|^" & TextBox7.Text & "<,>|^" & TextBox8.Text, "", "bid", "")
        Else
            bBool = bMl.Edit(bEditbid, TextBox1.Text, TextBox2.Text, "主界面<,>|^" & ComboBox1.Text & "<,>|^" & bxz性质(), TextBox3.Text & "<,>|^" & TextBox4.Text & "<,>|^" & TextBox5.Text & "<,>|^" & TextBox6.Text & "<,>|^" & TextBox7.Text & "<,>|^" & TextBox8.Text, "", "bid")
        End If
        ' A non-empty return is treated as an error message.
        If bBool <> "" Then
            MsgBox(bBool)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            Dim bRow As DataRow = bMl.Rrow(TreeView1.SelectedNode.Tag, True)
            ' bEditbid is set even when no row is found.
            bEditbid = TreeView1.SelectedNode.Tag
            If bRow Is Nothing = False Then
                Label7.Text = "修改"
                TextBox1.Text = bRow("bianhao").ToString
                TextBox2.Text = bRow("name").ToString
                TextBox3.Text = bRow("zhixingbianhao").ToString
                TextBox4.Text = bRow("shuming").ToString
                TextBox5.Text = bRow("beishu").ToString
                TextBox6.Text = bRow("quanxian").ToString
                TextBox7.Text = bRow("zhangtaoquanxian").ToString
                ' This runs after TextBox2 is assigned, so the stored zhujima overwrites the value
                ' that TextBox2_TextChanged just put in TextBox8.
                TextBox8.Text = bRow("zhujima").ToString
                If bRow("xingzhi").ToString = "1" Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If
            Else
                MsgBox("要修改的值不存在")
            End If

        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The filter is built by concatenating ComboBox1.Text into the query, and the same text is
        ' saved as zhu by Button1.
        bMl = New TongYong.TongYong数据("mingling", "jiemian='主界面' and zhu='" & ComboBox1.Text & "'", "bid", "bianhao", "2,2,2,2", "name", "命令名", "命令管理", "jiemian,zhu,xingzhi", "界面,程序命令组,性质", False, "zhixingbianhao,shuming,beishu,quanxian,zhangtaoquanxian,zhujima", "", "moji", True, "Shijian", True)
        bMl.ShowTree(TreeView1)
        Label7.Text = "增加"
        bEditbid = ""
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label7.Text = "增加"
        bEditbid = ""
        TextBox1.ReadOnly = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim b As String
        If TreeView1.SelectedNode Is Nothing = False Then
            If MsgBox("真的要删除 " & TreeView1.SelectedNode.Text & " 吗", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                b = bMl.Del(TreeView1.SelectedNode.Tag, False, "", False, TreeView1.SelectedNode.Text)
                If b <> "" Then      '' 删除时不检查命令被引用的情况
                    MsgBox(b)
                Else
                    ' After a delete succeeds, the form returns to add mode so that a later save
                    ' cannot target the deleted bid.
                    Label7.Text = "增加"
                    bEditbid = ""
                End If
            End If
        Else
            MsgBox("没有先择内容")
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button5_Click(sender, e)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Runs on every edit of the name, so anything typed into TextBox8 by hand is replaced
        ' whenever the name changes.
        TextBox8.Text = gl.ts.PY(TextBox2.Text)
    End Sub

    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim f As New Form数据维护
        f.ShowDialog()
    End Sub
End Class
