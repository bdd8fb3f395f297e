Imports Xunit

Public Class GlTableTests
    ''' <summary>
    ''' Builds a table through Get生成datatab from a comma list of column names and a matching comma
    ''' list of type names. Each object array is then added as a row, in argument order.
    ''' </summary>
    Private Shared Function Tab(ByVal cols As String, ByVal types As String, ByVal ParamArray rows()() As Object) As DataTable
        Dim t = New gl.gl(False).Get生成datatab(cols, types)
        For Each r In rows
            t.Rows.Add(r)
        Next
        Return t
    End Function
    ''' <summary>
    ''' Packs a table with its join column, the column wanted as text and the column wanted as a
    ''' number. These tests pass "" for whichever role a table does not supply.
    ''' </summary>
    Private Shared Function Lj(ByVal t As DataTable, ByVal key As String, ByVal text As String, ByVal num As String) As gl.gl.LianJieBiao联接表结构
        Dim b As New gl.gl.LianJieBiao联接表结构
        b.tab = t : b.LianJieCol联接列 = key : b.SelectCol返回文本列 = text : b.SelectCol返回数值列 = num
        Return b
    End Function

    <Fact>
    Public Sub LeftJoinKeepsTheLeftRowsInOrder()
        Dim g As New gl.gl(False)
        ' kemu is deliberately out of key order (02 before 01). je has two 02 rows and a key, 09,
        ' that kemu lacks.
        Dim kemu = Tab("bh,name", "System.String,System.String", {"02", "银行"}, {"01", "现金"}, {"03", "应收"})
        Dim je = Tab("bh,jine", "System.String,System.Double", {"01", 5.0}, {"02", 7.0}, {"02", 9.0}, {"09", 1.0})
        ' Two arguments: the join kind defaults to the left join.
        Dim t = g.LJ_OUTERJoin联接(Lj(kemu, "bh", "name", ""), Lj(je, "bh", "", "jine"))
        ' One row for each left row, in the left table's order, so 02's two matches do not add a
        ' row. The first match, 7, is the one kept.
        Assert.Equal(3, t.Rows.Count)
        Assert.Equal("02", t.Rows(0)("bh"))
        Assert.Equal(7.0, t.Rows(0)("jine"))
        Assert.Equal("现金", t.Rows(1)("name"))
        Assert.Equal(5.0, t.Rows(1)("jine"))
        ' No match on the right: the row stays, with no amount; a right-only key (09) is dropped.
        Assert.Equal("03", t.Rows(2)("bh"))
        Assert.True(IsDBNull(t.Rows(2)("jine")))
    End Sub

    <Fact>
    Public Sub ParentCodesGetTheSumOfTheirChildren()
        Dim g As New gl.gl(False)
        Dim t = Tab("bh,je", "System.String,System.Double", {"01", 0.0}, {"0101", 10.0}, {"0102", 20.0}, {"02", 0.0}, {"0201", 5.0}, {"03", 4.0})
        ' 01 collects 10 + 20 = 30 from 0101 and 0102, and 02 collects 5 from 0201. 03 has no
        ' children and keeps its own 4.
        g.SumShangJi计算上级(t, "bh", "je", True)
        Assert.Equal(30.0, t.Rows(0)("je"))
        Assert.Equal(5.0, t.Rows(3)("je"))
        ' A code without children keeps its own value; the added total row sums the top level.
        Assert.Equal(4.0, t.Rows(5)("je"))
        Assert.Equal(7, t.Rows.Count)
        ' 39 = 30 + 5 + 4, the top-level codes only. Counting the children as well would give 74.
        Assert.Equal(39.0, t.Rows(6)("je"))
    End Sub

    <Fact>
    Public Sub BalanceIsOpeningPlusDebitMinusCredit()
        Dim g As New gl.gl(False)
        Dim kemu = Tab("bh,name", "System.String,System.String", {"01", "现金"}, {"02", "银行"}, {"03", "应收"})
        Dim qc = Tab("bh,qc", "System.String,System.Double", {"01", 100.0}, {"02", 50.0})
        Dim zj = Tab("bh,jf", "System.String,System.Double", {"01", 30.0}, {"01", 20.0})
        Dim js = Tab("bh,df", "System.String,System.Double", {"02", 50.0}, {"01", 10.0})
        ' Balance = opening + debits − credits, with repeated codes summed. 01 = 100 + (30 + 20) −
        ' 10 = 140. 02 = 50 + 0 − 50 = 0. 03 has no figures at all and shows 0.
        Dim t = g.Get余额表(Lj(kemu, "bh", "name", ""), Lj(qc, "bh", "", "qc"), Lj(zj, "bh", "", "jf"), Lj(js, "bh", "", "df"), "ye")
        Assert.Equal(3, t.Rows.Count)
        Assert.Equal(140.0, t.Rows(0)("ye"))
        Assert.Equal(0.0, t.Rows(1)("ye"))
        Assert.Equal(0.0, t.Rows(2)("ye"))
        ' With 无值清 the accounts whose figures are all zero go: 02 nets to 0 but has movements.
        t = g.Get余额表(Lj(kemu, "bh", "name", ""), Lj(qc, "bh", "", "qc"), Lj(zj, "bh", "", "jf"), Lj(js, "bh", "", "df"), "ye", True)
        ' Only 03, with no figures anywhere, is removed, so 01 and 02 remain and 02 is second.
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("02", t.Rows(1)("bh"))
    End Sub

    <Fact>
    Public Sub MergesGoOnPastAKeyTheOtherTableLacks()
        Dim g As New gl.gl(False)
        ' 019 is on the right only; 03, after it, is on both sides.
        Dim kemu = Tab("bh,name", "System.String,System.String", {"01", "现金"}, {"02", "银行"}, {"03", "应收"}, {"04", "应付"})
        ' The right keys run 01, 019, 03. A walk by key must step past 019, which has no left
        ' partner, and still pair 03 with the third left row.
        Dim je = Tab("bh,jine", "System.String,System.Double", {"01", 5.0}, {"019", 6.0}, {"03", 7.0})
        Dim t = g.Get左联接文本(kemu, "bh", "name", je, "bh", "jine")
        ' The text join hands back the amount as the string "7", while the numeric join below
        ' gives the Double 7.0.
        Assert.Equal("7", t.Rows(2)("jine"))
        t = g.Get左联接数值(kemu, "bh", je, "bh", "jine")
        Assert.Equal(7.0, t.Rows(2)("jine"))
        t = g.HiuZongDatatab汇总两个(kemu, "bh", je, "bh", "jine")
        ' Only 01 and 03 appear on both sides, so the combined table has two rows and 03 is
        ' second.
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("03", t.Rows(1)("bh"))
        ' The unsorted right join keeps the right table's order and can be called again with the same table.
        je = Tab("bh,jine", "System.String,System.Double", {"03", 7.0}, {"019", 6.0}, {"01", 5.0})
        t = g.Get无排序右联接(kemu, "bh", "name", je, "bh", "jine")
        ' The second call with the same je checks that the first call left that table usable. Row
        ' 0 is 应收 because the right table starts with 03.
        t = g.Get无排序右联接(kemu, "bh", "name", je, "bh", "jine")
        Assert.Equal("应收", t.Rows(0)("name"))
    End Sub

    <Fact>
    Public Sub TotalOfTheListedValuesOnly()
        Dim g As New gl.gl(False)
        Dim t = Tab("lx,je", "System.String,System.Double", {"A", 1.0}, {"B", 2.0}, {"C", 4.0})
        ' With True the total is A + B = 1 + 2 = 3. With the flag left out it is 4, the C row
        ' alone, so the default totals the rows whose lx is not listed.
        Assert.Equal(3.0, g.HeJi合计tab(t, "je", "lx", "A,B", True))
        Assert.Equal(4.0, g.HeJi合计tab(t, "je", "lx", "A,B"))
    End Sub
End Class

Public Class BianMaGuiZeJianChaTests
    <Fact>
    Public Sub CodeIsCheckedAgainstTheRule()
        Dim b As New gl.BianMaGuiZeJianCha
        ' Under rule 2,2,2, the code 0102 passes. 010 fails because it stops partway through a
        ' level, and 01020304 fails because it is longer than 2 + 2 + 2 = 6 characters.
        Assert.True(b.jiance规则检查("0102", "2,2,2"))
        Assert.False(b.jiance规则检查("010", "2,2,2"))
        Assert.False(b.jiance规则检查("01020304", "2,2,2"))
        ' 010203 is read as three 2-character levels, so it sits at level 3, and its level-1 part
        ' is "01".
        Assert.Equal(3, b.SuoZaiJi("010203", "2,2,2"))
        Assert.Equal("01", b.GetZhiDingWei("010203", "2,2,2", 1))
        Dim t As New DataTable
        t.Columns.Add("bianhao") : t.Columns.Add("name")
        t.Rows.Add("01", "基础") : t.Rows.Add("0101", "用户")
        ' 01 is not a last level because 0101 sits under it in the table. 0101 has nothing under
        ' it.
        Assert.False(b.MoJi("01", t, "bianhao", "2,2,2"))
        Assert.True(b.MoJi("0101", t, "bianhao", "2,2,2"))
        ' The check returns "" when a new code is accepted. Otherwise it returns a message: 0101
        ' is already taken, and 0201 has no 02 parent in the table.
        Assert.Equal("", b.DaiMaJianCe(t, "bianhao", "name", "0102", "权限", "2,2,2", "增"))
        Assert.StartsWith("编号已存在", b.DaiMaJianCe(t, "bianhao", "name", "0101", "用户", "2,2,2", "增"))
        Assert.StartsWith("上级编号不存在", b.DaiMaJianCe(t, "bianhao", "name", "0201", "x", "2,2,2", ""))
    End Sub
End Class

Public Class SetGridTests
    <Fact>
    Public Sub TableToGridAndBack()
        Dim t As New DataTable
        t.Columns.Add("bh") : t.Columns.Add("name") : t.Columns.Add("je", GetType(Double))
        t.Rows.Add("01", "现金", 1.5) : t.Rows.Add("02", "银行", 2.0) : t.Rows.Add("01", "重复", 3.0)
        Dim s As New SetGrid.SetGrid
        Dim g As New FlexCell.Grid
        ' Three data rows plus the header give 4 grid rows. The header "name" is in column 2, so
        ' the data columns start at column 1.
        s.DataToGrid(t, "", g, 1, False, True)
        Assert.Equal(4, g.Rows)
        Assert.Equal("name", g.Cell(0, 2).Text)
        ' back is an empty copy of t's columns, so the round trip can be compared with ItemArray
        ' row by row.
        Dim back = t.Clone
        s.GridToDataTab(g, back, "bh,name,je", "bh,name,je")
        Assert.Equal(3, back.Rows.Count)
        For i = 0 To 2
            Assert.Equal(t.Rows(i).ItemArray, back.Rows(i).ItemArray)
        Next
        ' With 主列不能重复 the second row keyed 01 is left out.
        s.GridToDataTab(g, back, "bh,name,je", "bh,name,je", True)
        ' After the second call back holds only two rows, so the call replaces back's contents
        ' rather than adding to them.
        Assert.Equal(2, back.Rows.Count)
        Assert.Equal("银行", back.Rows(1)("name"))
    End Sub
End Class

' gl against the SQL Server stand-in, through a connection of its own that is handed back afterwards.
Public Class GlSettingsTests
    Implements IDisposable
    ''' <summary>
    ''' Field initialisers run before New, so old captures the connection already in place before
    ''' the constructor swaps in one for db. xUnit builds a new instance, and so a new database, for
    ''' each test and calls Dispose after it.
    ''' </summary>
    Private ReadOnly db As New SqlStandIn()
    Private ReadOnly old As SqlClient.SqlConnection = gl.Module1.Conn

    Public Sub New()
        gl.Module1.Conn = New SqlClient.SqlConnection(db.ConnectionString)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The earlier connection is restored before db goes away, leaving the shared setting as
        ' this class found it.
        gl.Module1.Conn = old
        db.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsRoundTripOnEditAndZtedit()
        Dim g As New gl.gl(False)
        ' edit: a new row, then the same row updated; a number names the column by position.
        g.W("测试", "甲", "zhi3", "三")
        Assert.Equal("三", g.R("测试", "甲", "zhi3"))
        g.W("测试", "甲", "zhi3", "四")
        Assert.Equal("四", g.R("测试", "甲", "3"))
        ' The edit table ends up with a single 测试 row, so the second call with 四 changed the
        ' existing row rather than adding one.
        Assert.Equal(1, g.GetDataTable("select * from edit where lei='测试'").Rows.Count)
        ' An empty value clears the column; a row that is not there reads as "".
        g.W("测试", "甲", "zhi3", "")
        Assert.Equal("", g.R("测试", "甲", "zhi3"))
        Assert.Equal("", g.R("测试", "乙", "zhi3"))
        ' ztedit, for the seeded account set 001: with and without the year.
        g.W("001", "2024", "编码规则", "部门", "zhi1", "2,2,2")
        Assert.Equal("2,2,2", g.R("001", "2024", "编码规则", "部门", "zhi1"))
        ' The 2025 lookup is expected to be empty while 2024 holds 2,2,2. A value given with an
        ' empty year is what the 2024 lookup returns afterwards.
        Assert.Equal("", g.R("001", "2025", "编码规则", "部门", "zhi1"))
        g.W("001", "", "编码规则", "部门", "zhi1", "4,2")
        Assert.Equal("4,2", g.R("001", "2024", "编码规则", "部门", "zhi1"))
    End Sub

    <Fact>
    Public Sub StoredFileComesBackUnchanged()
        ' Both temp files are deleted in Finally, even when an assertion fails.
        Dim src = IO.Path.GetTempFileName(), dst = IO.Path.GetTempFileName()
        Try
            Dim bytes As Byte() = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
            IO.File.WriteAllBytes(src, bytes)
            Dim fs As New gl.FileSet文件控制("001", "", "", "附件", "消息", "")
            ' AddFile signals success with Nothing, and DownLoad下载 signals it with "". The whole
            ' byte array must come back equal.
            Assert.Null(fs.AddFile("a.bin", src))
            Assert.Equal("", fs.DownLoad下载("a.bin", dst))
            Assert.Equal(bytes, IO.File.ReadAllBytes(dst))
        Finally
            IO.File.Delete(src) : IO.File.Delete(dst)
        End Try
    End Sub

    <Fact>
    Public Sub RenameKeepsOrMovesTheMonth()
        Dim src = IO.Path.GetTempFileName()
        Try
            IO.File.WriteAllBytes(src, {1, 2, 3})
            ' The two instances differ only in their last argument, "1" or "2", which the test
            ' treats as the month.
            Dim m1 As New gl.FileSet文件控制("001", "", "2024", "附件", "消息", "1")
            Dim m2 As New gl.FileSet文件控制("001", "", "2024", "附件", "消息", "2")
            Assert.Null(m1.AddFile("x", src))
            Assert.Null(m2.AddFile("y", src))
            ' A y in another month does not block renaming x to y in month 1.
            Assert.Null(m1.edit改系统及名称月("消息", "x", "y"))
            ' Same system and name, no new month: nothing to change.
            Assert.Equal("", m1.edit改系统及名称月("消息", "y", "y"))
            Assert.Null(m1.edit改系统及名称月("消息", "y", "y", "3"))
            ' After the move to month 3, y is counted once there and no longer in month 1.
            Assert.Equal(1, New gl.FileSet文件控制("001", "", "2024", "附件", "消息", "3").GetCount("001", "", "y"))
            Assert.Equal(0, m1.GetCount("001", "", "y"))
        Finally
            IO.File.Delete(src)
        End Try
    End Sub

    <Fact>
    Public Sub NewRecordCanBeUpdatedTwice()
        Dim g As New gl.gl(False)
        Dim sj As New gl.shuju数据控制
        ' Begin's condition matches no row yet, so the first update adds u9. The count of 1
        ' afterwards shows that the second update changed that row instead of adding another.
        sj.Begin("yonghu", "Bid='u9'")
        sj("zhangtao") = "001" : sj("Bid") = "u9" : sj("Nameid") = "甲"
        sj.update()
        sj("Nameid") = "乙"
        sj.update()
        Dim t = g.GetDataTable("select Nameid from yonghu where Bid='u9'")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("乙", t.Rows(0)(0).ToString)
    End Sub
End Class
