' 011_shebei: the fixed-asset categories of Frm单据模板设置 (tree code 030102), through its own
' button handlers, kept in the table the datatab rows 固定资产_分类 name, and a card layout kept on its category.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

Public Class ShebeiTests
    Private Shared Function Ctl(frm As Object, name As String) As Object
        Return frm.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
    End Function
    Private Shared Sub Click(frm As Object, handler As String)
        frm.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
    End Sub
    Private Shared Function Rows(cs As String, Optional xiangMu As String = "固定资产分类") As DataTable
        Dim t As New DataTable
        Dim da As New SqlDataAdapter("select * from XiangMuMingXi where XiangMuName=@p0 order by bh", cs)
        da.SelectCommand.Parameters.AddWithValue("@p0", xiangMu)
        da.Fill(t)
        Return t
    End Function

    ' Account set 001, entity zt1, user admin on the stand-in db, then the form opened.
    Private Shared Function OpenOn(db As SqlStandIn) As shebei.Frm单据模板设置
        gl.Conn.ConnectionString = db.ConnectionString
        Dim s As New gl.gl.g设置
        s.G_zhangTao = "001" : s.G_ZhuTi = "zt1" : s.G_nian = "2026" : s.G_yonghu = "admin"
        gl.G_Shezhi = s
        Return Open()
    End Function

    Private Shared Function Open() As shebei.Frm单据模板设置
        Dim frm As New shebei.Frm单据模板设置
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub CategoryAddEditDelete()
        Using db As New SqlStandIn()
            Dim frm = OpenOn(db)
            Try
                ' 增加 then 保存
                Click(frm, "Button1_Click")
                CType(Ctl(frm, "TextBox1"), TextBox).Text = "01"
                CType(Ctl(frm, "TextBox2"), TextBox).Text = "房屋"
                CType(Ctl(frm, "TextBox3"), TextBox).Text = "办公楼"
                Click(frm, "Button4_Click")
                Dim t = Rows(db.ConnectionString)
                Assert.Equal(1, t.Rows.Count)
                Assert.Equal("房屋", t.Rows(0)("name").ToString)
                Assert.Equal("001", t.Rows(0)("zhangtao").ToString)
                Assert.Equal("zt1", t.Rows(0)("Zztid").ToString)

                ' The tree is read when the window opens. 修改 loads the selected node; 保存 writes
                ' the change to the same row.
                frm.Dispose() : frm = Open()
                Dim tv = CType(Ctl(frm, "TreeView1"), TreeView)
                Assert.Equal(1, tv.Nodes.Count)
                tv.SelectedNode = tv.Nodes(0)
                Click(frm, "Button2_Click")
                Assert.Equal("01", CType(Ctl(frm, "TextBox1"), TextBox).Text)
                Assert.Equal("办公楼", CType(Ctl(frm, "TextBox3"), TextBox).Text)
                CType(Ctl(frm, "TextBox2"), TextBox).Text = "房屋建筑物"
                Click(frm, "Button4_Click")
                t = Rows(db.ConnectionString)
                Assert.Equal(1, t.Rows.Count)
                Assert.Equal("房屋建筑物", t.Rows(0)("name").ToString)

                ' 删除, on the node of the tree that 保存 drew again
                tv.SelectedNode = tv.Nodes(0)
                Click(frm, "Button3_Click")
                Assert.Equal(0, Rows(db.ConnectionString).Rows.Count)
            Finally
                frm.Dispose()
                gl.Conn.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CardLayoutSavedOnChosenCategory()
        Using db As New SqlStandIn()
            Dim frm = OpenOn(db)
            Try
                Click(frm, "Button1_Click")
                CType(Ctl(frm, "TextBox1"), TextBox).Text = "01"
                CType(Ctl(frm, "TextBox2"), TextBox).Text = "房屋"
                Click(frm, "Button4_Click")
                ' 修改 on the first tab before the layout is saved; its 保存 comes after.
                Dim tv = CType(Ctl(frm, "TreeView1"), TreeView)
                tv.SelectedNode = tv.Nodes(0)
                Click(frm, "Button2_Click")
                ' The 模板设置 tab's category box, filled as its picker fills it
                frm.GetType().GetField("bty1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm).Text直接显示已绑定信息(Rows(db.ConnectionString).Rows(0)("bid").ToString)
                Dim g = CType(Ctl(frm, "Grid2"), FlexCell.Grid)
                g.Rows = 3 : g.Cols = 3
                g.Cell(1, 1).Tag = "f1,,w|80" : g.Cell(2, 2).Tag = "f2,,w|60"
                Click(frm, "Button12_Click")
                Assert.Equal("f1,,w|80[<>]f2,,w|60", Rows(db.ConnectionString).Rows(0)("Zhi2").ToString)
                g.Cell(2, 2).Tag = ""
                Click(frm, "Button12_Click")
                Assert.Equal("f1,,w|80", Rows(db.ConnectionString).Rows(0)("Zhi2").ToString)

                ' The first tab's 保存 still writes that category, and keeps the latest layout.
                CType(Ctl(frm, "TextBox2"), TextBox).Text = "房屋建筑物"
                Click(frm, "Button4_Click")
                Dim t = Rows(db.ConnectionString)
                Assert.Equal("房屋建筑物", t.Rows(0)("name").ToString)
                Assert.Equal("f1,,w|80", t.Rows(0)("Zhi2").ToString)
            Finally
                frm.Dispose()
                gl.Conn.Close()
            End Try
        End Using
    End Sub

    ' 卡片字段设置: a field saved with 新建 after another was loaded for editing is a new row.
    <Fact>
    Public Sub FieldAfterAnEditIsAdded()
        Using db As New SqlStandIn()
            Dim frm = OpenOn(db)
            Try
                Click(frm, "Button6_Click")
                CType(Ctl(frm, "TextBox4"), TextBox).Text = "原值"
                Click(frm, "Button5_Click")
                CType(Ctl(frm, "Grid1"), FlexCell.Grid).Range(1, 1, 1, 1).SelectCells()
                Click(frm, "Button7_Click")
                Click(frm, "Button6_Click")
                CType(Ctl(frm, "TextBox4"), TextBox).Text = "残值"
                Click(frm, "Button5_Click")
                Assert.Equal(2, Rows(db.ConnectionString, "固定资产卡片字段设置").Rows.Count)
            Finally
                frm.Dispose()
                gl.Conn.Close()
            End Try
        End Using
    End Sub
End Class
