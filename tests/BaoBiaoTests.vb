' 002_baobiao (the report module) through its own classes, against the SQL Server stand-in.
Imports System.Data.SqlClient
Imports Xunit

Public Class BaoBiaoTests
    Implements IDisposable

    Private ReadOnly db As New SqlStandIn()
    ' A template bid of 20 characters has no table number: its data is in BaoBiaoShuJu.
    Private Const MoBanBid As String = "MB202401010000000001"

    Public Sub New()
        gl.Module1.Conn = New SqlConnection(db.ConnectionString)
        Call New baobiao.fuzhi().Fuzhi赋值(gl.Module1.Conn)
        gl.Module1.G_Shezhi.G_zhangTao = "001"
        gl.Module1.G_Shezhi.G_yonghu = "admin"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gl.Module1.Conn.Close()
        db.Dispose()
    End Sub

    Private Function Exec(sql As String, ParamArray v() As String) As Integer
        Using c As New SqlConnection(db.ConnectionString)
            c.Open()
            Dim cmd As New SqlCommand(sql, c)
            For i = 0 To v.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, v(i))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' The template (shared as quanxian says) and two sub-tables, 年=2023 and 年=2024, whose cell B2
    ' holds 5 and 7. Its file, a 5x4 sheet with B4 = B2*2, is in the file store as TabSet puts it.
    Private Sub TemplateWithTwoSubTables(Optional quanxian As String = "admin|#>>打开权限只读|#>>0")
        Dim flx As String = IO.Path.Combine(db.DataDir, "moban.flx")
        Dim g As New FlexCell.Grid With {.Rows = 5, .Cols = 4}
        g.Cell(4, 2).Tag = "=B2*2"
        g.SaveFile(flx)
        Dim fs As New gl.easyFileSave
        Assert.Equal("", fs.saveAddOrEditFile(flx, "", "", "001", "", True))
        Exec("insert into BaoBiaoName (bid,Zhangtao,bianhao,name,xitong,quanxian,tiaoJianxiangmu,shijian,filebid,filebanben) values (@p0,'001','0101','月报','',@p1,'年',getdate(),@p2,@p3)", MoBanBid, quanxian, fs.Gbid刚保存的文件bid号, Guid.NewGuid().ToString("N"))
        For Each z In {New String() {"ZB1", "年=2023;", "5"}, New String() {"ZB2", "年=2024;", "7"}}
            Exec("insert into BaoBiaoZiBiao (bid,zhangtao,mobanbid,name,savewhere,ZhuangTai,endEditTime) values (@p0,'001',@p1,@p2,@p3,'未完成',getdate())", z(0), MoBanBid, "月报" & z(1), z(1))
            Exec("insert into BaoBiaoShuJu (baobiaoBid,row,col,tiaoJian,text) values (@p0,2,2,@p1,@p2)", MoBanBid, z(1), z(2))
        Next
    End Sub
    Private Shared Function Sheet(rows As Integer, cols As Integer) As FlexCell.Grid
        Dim g As New FlexCell.Grid
        g.Rows = rows
        g.Cols = cols
        Return g
    End Function

    ' Answers the next message boxes (confirmations) with Yes.
    Private Shared Sub AnswerYes(Optional times As Integer = 1)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       times -= 1
                                       If times = 0 Then t.Stop()
                                       f.DialogResult = DialogResult.Yes
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Private Shared Function GridOf(f As Control) As FlexCell.Grid
        Return f.Controls.OfType(Of FlexCell.Grid)().First()
    End Function

    ' ShowTab on the 2024 sub-table, shown without the prompt on closing; g is its sheet, Grid1.
    Private Function OpenSheet(ByRef g As FlexCell.Grid) As baobiao.ShowTab
        Dim st As New baobiao.ShowTab(MoBanBid, "年=2024;")
        st.gts退出时提示 = False
        st.Show()
        g = st.Controls.OfType(Of FlexCell.Grid)().First(Function(x) x.Name = "Grid1")
        Return st
    End Function

    ' Job 6: the formula engine computes a sheet (sum, round, if, a cell reference).
    <Fact>
    Public Sub FormulasOfASheetAreComputed()
        Dim g = Sheet(5, 4)
        g.Cell(1, 1).Text = "2"
        g.Cell(2, 1).Text = "3.456"
        For Each f In {New Object() {1, 2, "=sum(A1:A2)"}, New Object() {2, 2, "=round(A2,1)"}, New Object() {3, 2, "=if(A1>1,10,20)"}, New Object() {4, 2, "=A1*B1"}, New Object() {1, 3, "=count(A1:A3)"}}
            g.Cell(f(0), f(1)).Tag = f(2)
        Next
        Dim bb As New baobiao.yonghubaobiao("", "", "", False)
        bb.sj计算表格(g)
        Assert.Equal(5.456, Val(g.Cell(1, 2).Text), 3)
        Assert.Equal(3.5, Val(g.Cell(2, 2).Text), 3)
        Assert.Equal("10", g.Cell(3, 2).Text)
        Assert.Equal(10.912, Val(g.Cell(4, 2).Text), 3)
        Assert.Equal("2", g.Cell(1, 3).Text)
    End Sub

    ' Filling a formula down and inserting a row shift each reference as a whole cell name.
    <Fact>
    Public Sub ReferencesShiftAsWholeCells()
        Dim bb As New baobiao.yonghubaobiao("", "", "", False)
        Assert.Equal("=SUM(A2:A11)", bb.XiuGai修改单元格("=sum(a1:a10)", 1, 0))
        Dim g = Sheet(15, 4)
        g.Cell(12, 2).Tag = "=sum(a1:a10)"
        bb.sj计算表格(g, True)
        g.Range(1, 1, 1, 1).SelectCells()
        bb.grid表格操作改公式(baobiao.yonghubaobiao.grid操作.插入行, g)
        Assert.Equal("=SUM(A2:A11)", g.Cell(12, 2).Tag)
    End Sub

    ' A formula that refers to itself through another cell is marked, not computed.
    <Fact>
    Public Sub CircularFormulaIsMarked()
        Dim g = Sheet(3, 3)
        Dim bb As New baobiao.yonghubaobiao("", "", "", False)
        bb.sj计算表格(g)
        bb.SetGrid计算单格(g, 1, 1, "=B1+1")
        bb.SetGrid计算单格(g, 1, 2, "=A1+1")
        Assert.Equal("#死循环", g.Cell(1, 2).Text)
    End Sub

    ' Frmfind: find and replace in a grid; locked cells are left alone.
    <Fact>
    Public Sub FindAndReplaceInGrid()
        Dim g = Sheet(3, 3)
        g.Cell(1, 1).Text = "二〇二四年"
        g.Cell(2, 2).Text = "二〇二四年计划"
        g.Cell(2, 1).Text = "二〇二四"
        g.Cell(2, 1).Locked = True
        Dim f As New baobiao.Frmfind(g)
        Assert.True(f.Find查找下一个("计划"))
        Assert.Equal(2, g.Selection.FirstRow)
        Assert.Equal(2, f.Replace全部替换("二〇二四", "2024"))
        Assert.Equal("2024年计划", g.Cell(2, 2).Text)
        Assert.Equal("二〇二四", g.Cell(2, 1).Text)
        Assert.False(f.Find查找下一个("2025"))
    End Sub

    ' frm选择范围: the selected block comes back in A1 form.
    <Fact>
    Public Sub RangePickGivesA1Range()
        Dim f As New baobiao.frm选择范围
        Dim g = GridOf(f)
        g.Rows = 10
        g.Cols = 6
        g.Range(2, 2, 4, 3).SelectCells()
        Assert.Equal("B2:C4", f.FanWei范围())
        g.Range(5, 1, 5, 1).SelectCells()
        Assert.Equal("A5", f.FanWei范围())
    End Sub

    ' frm默认项目选择: one row per storage key, filled values come back as 项&值.
    <Fact>
    Public Sub DefaultItemsListKeysAndReturnFilledOnes()
        Dim f As New baobiao.frm默认项目选择
        f.gTiaoJian = "年,月,项目&材料,项目&人工"
        f.LoadShow()
        Dim g = GridOf(f)
        Assert.Equal(4, g.Rows)
        Assert.Equal("项目", g.Cell(3, 1).Text)
        g.Cell(1, 2).Text = "2024"
        g.Cell(3, 2).Text = "材料"
        f.Show()
        f.Controls.OfType(Of Button)().First().PerformClick()
        Assert.True(f.GSelectYes)
        Assert.Equal("年&2024,项目&材料", f.gYes)
    End Sub

    ' Job 3: Class树选 puts a template into a new folder of 我的报表 and reads the tree back.
    <Fact>
    Public Sub TemplateGoesIntoAFolder()
        TemplateWithTwoSubTables()
        Dim tree As New TreeView
        Dim fl As New baobiao.Class树选
        Assert.Equal("", fl.NewAdd("财务报表", "", "每月", "", tree))
        Dim folder As String = tree.Nodes(0).Name
        Assert.EndsWith("f", folder)
        Assert.Equal("", fl.Editadd增加或减少报表到文件(folder, MoBanBid))
        fl.Show我的报表(tree, Nothing, "admin")
        Assert.Equal(1, tree.Nodes.Count)
        Assert.Equal(MoBanBid, tree.Nodes(0).Nodes(0).Name)
        Assert.Equal("每月", fl.GetRRowForBid(folder)("JianShu").ToString)
        ' Deleting the folder brings the template back to the root.
        Assert.Equal("", fl.Delfile文件夹(folder))
        fl.Show我的报表(tree, Nothing, "admin")
        Assert.Equal(MoBanBid, tree.Nodes(0).Name)
    End Sub

    ' Job 7: a user marked read-only may not save formulas; one allowed to change the format may.
    <Fact>
    Public Sub PermissionRefusesUserWithoutTheRight()
        TemplateWithTwoSubTables("u2|#>>打开权限只读|#>>1|<|>|#|;u3|#>>可以修改本模板格式|#>>1")
        For Each u In {"u2", "u3"}
            gl.Module1.G_Shezhi.G_yonghu = u
            Dim mb As New baobiao.MoBanAndZiBiao
            Dim row As DataRow = mb.GetMoBanRow(MoBanBid)
            mb.bxt.GText = row("quanxian").ToString
            Assert.Equal(u = "u2", mb.qx是否只读(row))
            Assert.Equal(u = "u3", mb.qx保存公式权(row))
        Next
        ' The read-only user still opens a sub-table in browse mode.
        gl.Module1.G_Shezhi.G_yonghu = "u2"
        Dim g As FlexCell.Grid = Nothing
        Dim st = OpenSheet(g)
        st.bMoShi模式为浏览 = True
        st.showGrid浏览模式(MoBanBid, "年=2023;")
        Assert.Equal("5", g.Cell(2, 2).Text)
        st.Close()
    End Sub

    ' The sharing form of a template that is gone closes instead of failing.
    <Fact>
    Public Sub SharingFormOfAMissingTemplateCloses()
        Dim err As Exception = Nothing
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, e) err = e.Exception
        AddHandler Application.ThreadException, h
        Dim f As New baobiao.frm权限共享 With {.MobanID = "MB000"}
        f.Show()
        RemoveHandler Application.ThreadException, h
        Assert.Null(err)
        Assert.False(f.Visible)
        f.Dispose()
    End Sub

    ' Frm存储表设置3: a day row cleared and saved is gone from the stored rule.
    <Fact>
    Public Sub StorageRuleDropsAClearedDayRow()
        For Each t In {"T1", ""}
            Dim f As New baobiao.Frm存储表设置3
            f.Show()
            CType(f.Controls.Find("Grid2", True)(0), FlexCell.Grid).Cell(1, 1).Text = t
            CType(f.Controls.Find("Button1", True)(0), Button).PerformClick()
            f.Dispose()
        Next
        Dim f2 As New baobiao.Frm存储表设置3
        f2.Show()
        Assert.Equal("", CType(f2.Controls.Find("Grid2", True)(0), FlexCell.Grid).Cell(1, 1).Text)
        f2.Dispose()
    End Sub

    ' Job 4: deleting a sub-table removes its row and its saved cells, the other one stays.
    <Fact>
    Public Sub DeletingSubTableRemovesItsData()
        TemplateWithTwoSubTables()
        Dim g As New FlexCell.Grid
        Dim mb As New baobiao.MoBanAndZiBiao
        AnswerYes()
        Assert.Equal("", mb.del子表("ZB1", g))
        Dim t As New DataTable
        Call New SqlDataAdapter("select tiaoJian from BaoBiaoShuJu", db.ConnectionString).Fill(t)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("年=2024;", t.Rows(0)(0).ToString)
        Dim z As New DataTable
        Call New SqlDataAdapter("select bid from BaoBiaoZiBiao", db.ConnectionString).Fill(z)
        Assert.Equal("ZB2", z.Rows(0)(0).ToString)
    End Sub

    ' Form透视查询: one cell across the sub-tables the user sees, with the total.
    <Fact>
    Public Sub PivotListsACellOfEverySubTable()
        TemplateWithTwoSubTables()
        Dim mb As New baobiao.MoBanAndZiBiao
        Dim f As New baobiao.Form透视查询(mb.GetMoBanRow(MoBanBid), "B2", "")
        f.ShowGe显示("B2")
        Dim g = GridOf(f)
        Assert.Equal(4, g.Rows)
        Assert.Equal("12", g.Cell(3, 2).Text)
        Assert.Contains("月报年=2024;", {g.Cell(1, 1).Text, g.Cell(2, 1).Text})
    End Sub

    ' Job 5: a sheet opened on a sub-table shows its data and computed formulas; a value typed and
    ' saved comes back when the sub-table is opened again.
    <Fact>
    Public Sub SheetSavedThenOpenedGivesBackItsCells()
        TemplateWithTwoSubTables()
        Dim g As FlexCell.Grid = Nothing
        Dim st = OpenSheet(g)
        Assert.Equal("7", g.Cell(2, 2).Text)
        Assert.Equal("14", g.Cell(4, 2).Text)
        ' Typing in a cell: the formula bar follows the editor, then the cell changes.
        st.Controls("TextBox1").Text = "已核对"
        g.Cell(3, 3).Text = "已核对"
        CType(st.Controls("ToolStrip1"), ToolStrip).Items("ToolStripButton7").PerformClick()
        st.Close()
        Dim g2 As FlexCell.Grid = Nothing
        Dim st2 = OpenSheet(g2)
        Assert.Equal("已核对", g2.Cell(3, 3).Text)
        Assert.Equal("7", g2.Cell(2, 2).Text)
        st2.Close()
    End Sub

    ' Job 8: ChaXun's 汇总 over two chosen sub-tables adds their values into the template.
    <Fact>
    Public Sub SummaryAddsTheSubTables()
        TemplateWithTwoSubTables()
        Dim g As New FlexCell.Grid
        Dim cx As New baobiao.ChaXun
        cx.GetHuiZongTab汇总("", MoBanBid, "B2:B2", baobiao.ChaXun.fangfa汇总.jh汇总汇总, g, 1, "", baobiao.ChaXun.chaxue方法.z子表选择, True, True, "", False, "", "ZB1,ZB2")
        Assert.Equal(12, Val(g.Cell(2, 2).Text))
        Assert.Equal(24, Val(g.Cell(4, 2).Text))
    End Sub

    ' Jobs 3/16: the condition filter of a template; choosing 年 2024 lists only that sub-table
    ' (for a user the template is shared with; admin always sees all).
    <Fact>
    Public Sub ConditionFilterListsMatchingSubTables()
        TemplateWithTwoSubTables("u2|#>>打开权限只读|#>>0")
        gl.Module1.G_Shezhi.G_yonghu = "u2"
        Dim mb As New baobiao.MoBanAndZiBiao
        Dim tj As New baobiao.TiaoJianGrid条件筛选
        Dim lst As New FlexCell.Grid
        Dim n As Integer = 0
        AddHandler tj.ShuaXing, Sub(sender, e)
                                    n += 1
                                    mb.showgrid(MoBanBid, lst, False, 0, sender.GetTiaoJian条件串())
                                End Sub
        tj.BandDing(mb.GetMoBanRow(MoBanBid))
        Assert.Equal(1, n)
        Dim g = GridOf(tj)
        g.Cell(2, 1).Text = "2024"
        Assert.True(n > 1)
        Assert.Contains("年&2024", tj.ToTiaoJian条件串)
        Assert.Equal(2, lst.Rows)
        Assert.Equal("月报年=2024;", lst.Cell(1, 1).Text)
    End Sub

    Private Function Cell(sql As String) As String
        Dim t As New DataTable
        Call New SqlDataAdapter(sql, db.ConnectionString).Fill(t)
        Return t.Rows(0)(0).ToString
    End Function

    ' MoBan模板说明: the notes typed are written to the template.
    <Fact>
    Public Sub TemplateNotesAreSaved()
        TemplateWithTwoSubTables()
        Dim f As New baobiao.MoBan模板说明 With {.Tag = MoBanBid}
        f.Show()
        f.Controls.OfType(Of TextBox)().First().Text = "每月5日前填报"
        AnswerYes()
        CType(f.Controls.OfType(Of ToolStrip)().First(), ToolStrip).Items(0).PerformClick()
        Assert.Equal("每月5日前填报", Cell("select Shuoming from BaoBiaoName"))
    End Sub

    ' frm有效范围指定: the range picked on the template becomes its savefanwei.
    <Fact>
    Public Sub ValidRangeIsSaved()
        TemplateWithTwoSubTables()
        Dim f As New baobiao.frm有效范围指定(MoBanBid)
        f.Show()
        GridOf(f).Range(2, 2, 3, 3).SelectCells()
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "加入选择的范围").PerformClick()
        AnswerYes()
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "保存").PerformClick()
        Assert.Equal("B2:C3", Cell("select savefanwei from BaoBiaoName"))
    End Sub

    ' form查询选择: a query defined in the form is stored through ChaXun and listed.
    <Fact>
    Public Sub QueryIsDefinedAndListed()
        TemplateWithTwoSubTables()
        Dim f As New baobiao.form查询选择(MoBanBid)
        f.Show()
        Dim tb = f.Controls.OfType(Of TextBox)().ToList()
        tb(0).Text = "年度汇总"
        tb(1).Text = "B2:B4"
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = "新增").PerformClick()
        Assert.Equal("B2:B4", Cell("select fanwei from BaoBiaoChaXun where name='年度汇总'"))
        Assert.Equal("年度汇总", GridOf(f).Cell(1, 1).Text)
    End Sub

    ' 对应名称关系 on a template with no saved mapping: the pairs typed are kept and dyname() reads them.
    <Fact>
    Public Sub NamePairsAreKeptAndReadByDyname()
        TemplateWithTwoSubTables()
        Dim g As FlexCell.Grid = Nothing
        Dim st = OpenSheet(g)
        g.Cell(3, 3).Tag = "=dyname(KH)"
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of baobiao.findgetfrm对应名称关系)().FirstOrDefault()
                               If f Is Nothing Then Exit Sub
                               t.Stop()
                               Dim tools = f.Controls.OfType(Of ToolStrip)().First()
                               tools.Items("ToolStripButton1").PerformClick()
                               tools.Items("ToolStripButton6").PerformClick()
                               Dim p = f.Controls.Find("Grid2", True).OfType(Of FlexCell.Grid)().First()
                               p.Cell(1, 1).Text = "ZT" : p.Cell(1, 2).Text = "zhuti"
                               p.Cell(2, 1).Text = "KH" : p.Cell(2, 2).Text = "kehu"
                               f.Controls.Find("Button1", True).OfType(Of Button)().First().PerformClick()
                           End Sub
        t.Start()
        Dim menu = CType(st.Controls.Find("MenuStrip1", True).First(), MenuStrip)
        CType(menu.Items("设置ToolStripMenuItem"), ToolStripMenuItem).DropDownItems("对应名称关系ToolStripMenuItem").PerformClick()
        CType(menu.Items("查看VToolStripMenuItem"), ToolStripMenuItem).DropDownItems("公式重算ToolStripMenuItem").PerformClick()
        Assert.Equal("kehu", g.Cell(3, 3).Text)
        st.Close()
    End Sub

    ' frm我的报表's 操作人员姓名同步 writes the user's name into every sub-table row that differs.
    <Fact>
    Public Sub OperatorNameSyncCorrectsEveryRow()
        For Each z In {"ZB1", "ZB2"}
            Exec("insert into BaoBiaoZiBiao (bid,zhangtao,mobanbid,name,savewhere,XiuGaiRenBid,XiuGairenName) values (@p0,'001',@p1,'月报','年=2024;','admin','旧名')", z, MoBanBid)
        Next
        AnswerYes(2)
        GetType(baobiao.frm我的报表).GetMethod("操作人员姓名同步ToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(New baobiao.frm我的报表, New Object() {Nothing, EventArgs.Empty})
        Assert.Equal("管理员", Cell("select XiuGairenName from BaoBiaoZiBiao where bid='ZB1'"))
        Assert.Equal("管理员", Cell("select XiuGairenName from BaoBiaoZiBiao where bid='ZB2'"))
    End Sub
End Class
