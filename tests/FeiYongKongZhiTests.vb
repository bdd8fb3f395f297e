' 004_FeiYongKongZhi.Form1 (tree code 0401): the annual budget typed into its grid, saved by the
' toolbar's 保存 and read back by its load (the view JiHuaAndShiyong_DanWei).
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

Public Class FeiYongKongZhiTests
    ' Closes the program's message boxes as they come up and counts them.
    Private Class MsgBoxCloser
        Implements IDisposable
        Public Count As Integer
        Private WithEvents t As New Timer With {.Interval = 50}
        Public Sub New()
            t.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs) Handles t.Tick
            ' The open forms are copied with ToList first, because closing a form removes it from
            ' Application.OpenForms while the loop is still walking that collection.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then Count += 1 : f.Close()
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            t.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Grid1 is read through reflection as a non-public instance property. If it is renamed or made
    ''' a field, GetProperty returns Nothing and the GetValue call throws.
    ''' </summary>
    Private Shared Function Grid(frm As Object) As FlexCell.Grid
        Return frm.GetType().GetProperty("Grid1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
    End Function
    ''' <summary>
    ''' Looks up a column by its header text in row 0, starting at column 1. It returns -1 when no
    ''' title matches, so renaming a header in the form breaks every lookup here.
    ''' </summary>
    Private Shared Function Col(g As FlexCell.Grid, title As String) As Integer
        For c = 1 To g.Cols - 1
            If g.Cell(0, c).Text = title Then Return c
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Types a row as a user would: unit code, then account, then amount. The unit name and the
    ''' grid's total are then left for the form itself to fill.
    ''' </summary>
    Private Shared Sub Row(g As FlexCell.Grid, r As Integer, unit As String, account As String, amount As String)
        g.Cell(r, Col(g, "控制单位编号")).Text = unit
        g.Cell(r, Col(g, "管理账户")).Text = account
        g.Cell(r, Col(g, "预算金额")).Text = amount
    End Sub
    Private Shared Sub Exec(cs As String, sql As String, ParamArray v() As String)
        Using c As New SqlConnection(cs)
            c.Open()
            Dim cmd As New SqlCommand(sql, c)
            For i = 0 To v.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, v(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Sub Save(frm As Object)
        ' Runs the 保存 button's non-public click handler directly, with a Nothing sender, instead
        ' of clicking the button.
        frm.GetType().GetMethod("ToolStripButton1_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub BudgetRowsSavedAndLoadedBack_RepeatedPairRefused()
        ' The box closer lives for the whole test, covering both form loads and both saves. Using
        ' disposes it before db, in reverse order of creation.
        Using db As New SqlStandIn(), boxes As New MsgBoxCloser()
            ' The shared connection and settings (set 001, entity zt1, year 2026, user admin) are
            ' put in place before any form is built. The seeded units and accounts below use that
            ' same set and entity.
            gl.Conn.ConnectionString = db.ConnectionString
            Dim s As New gl.gl.g设置
            s.G_zhangTao = "001" : s.G_ZhuTi = "zt1" : s.G_nian = "2026" : s.G_yonghu = "admin"
            gl.G_Shezhi = s
            ' Two units, with bid, code and name: d1/01/财务部 and d2/02/销售部. The grid takes the
            ' code, and the saved rows hold the bid.
            For Each d In {New String() {"d1", "01", "财务部"}, New String() {"d2", "02", "销售部"}}
                Exec(db.ConnectionString, "insert into ztdanwei (Zhangtao, zhuti, bid, bh, name) values ('001', 'zt1', @p0, @p1, @p2)", d)
            Next
            For Each a In {New String() {"g1", "6601", "办公费"}, New String() {"g2", "6602", "差旅费"}}
                Exec(db.ConnectionString, "insert into JiBen_GG (Zhangtao, zztid, biaojiname, bid, bianhao, name) values ('001', 'zt1', '成本管理账户', @p0, @p1, @p2)", a)
            Next

            Dim frm As New FeiYongKongZhi.Form1
            frm.Show()
            Dim g = Grid(frm)
            Row(g, 1, "01", "办公费", "100.5")
            Row(g, 2, "02", "差旅费", "200")
            Assert.Equal("财务部", g.Cell(1, Col(g, "单位名称")).Text)
            ' The last grid row holds the total: 100.5 + 200 = 300.5.
            Assert.Equal("300.5", g.Cell(g.Rows - 1, Col(g, "预算金额")).Text)
            Save(frm)
            frm.Dispose()

            frm = New FeiYongKongZhi.Form1
            frm.Show()
            g = Grid(frm)
            Assert.Equal("01", g.Cell(1, Col(g, "控制单位编号")).Text)
            Assert.Equal("财务部", g.Cell(1, Col(g, "单位名称")).Text)
            Assert.Equal("办公费", g.Cell(1, Col(g, "管理账户")).Text)
            Assert.Equal("100.5", g.Cell(1, Col(g, "预算金额")).Text)
            Assert.Equal("02", g.Cell(2, Col(g, "控制单位编号")).Text)
            Assert.Equal("差旅费", g.Cell(2, Col(g, "管理账户")).Text)
            ' Row 3 is empty after reloading, so exactly the two typed rows were saved and loaded
            ' back.
            Assert.Equal("", g.Cell(3, Col(g, "控制单位编号")).Text)

            ' The same unit and account again in row 3: the account is refused.
            Dim before = boxes.Count
            Row(g, 3, "01", "办公费", "5")
            ' Pumps messages so that the closer can close and count the refusal box before the
            ' count is compared.
            Application.DoEvents()
            Assert.Equal("", g.Cell(3, Col(g, "管理账户")).Text)
            ' The account cell's Tag is cleared along with its text, so no hidden value is left
            ' behind for the save.
            Assert.Equal("", g.Cell(3, Col(g, "管理账户")).Tag)
            Assert.Equal(before + 1, boxes.Count)

            ' Saving again replaces the year's rows (row 3 has no account and is left out).
            Save(frm)
            Dim t As New DataTable
            ' Rows are read in shunxu order. The second row's danwei is the unit bid d2, not the
            ' code 02 that was typed.
            Call New SqlDataAdapter("select * from FeiYongKongzhi_JiHuaAndShiyong order by shunxu", db.ConnectionString).Fill(t)
            Assert.Equal(2, t.Rows.Count)
            Assert.True(IsDBNull(t.Rows(0)("delCheck")))
            Assert.Equal("d2", t.Rows(1)("danwei").ToString)

            ' Clearing row 3's unit wipes the row, and the total follows.
            g.Cell(3, Col(g, "控制单位编号")).Text = ""
            ' Once row 3 is wiped, its 5 drops out of the total, which goes back to 100.5 + 200 =
            ' 300.5.
            Assert.Equal("300.5", g.Cell(g.Rows - 1, Col(g, "预算金额")).Text)
            frm.Dispose()
            ' The shared connection is closed so that the next test can set a new connection
            ' string on it.
            gl.Conn.Close()
        End Using
    End Sub
End Class
