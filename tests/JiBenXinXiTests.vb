Imports Xunit

' 009_JiBenXinXi against the SQL Server stand-in: account set 001 (seed), user admin, entity zt1.
Public Class JiBenXinXiTests
    Implements IDisposable
    ''' <summary>
    ''' A fresh database for each test, since xUnit creates a new instance for every test.
    ''' </summary>
    Private ReadOnly db As New SqlStandIn()
    Private ReadOnly gllei As gl.gl

    Public Sub New()
        ' Unlike GlSettingsTests, this sets the connection string on the existing shared
        ' connection. JiBenXinXi gets the same string, and gllei is built only after the
        ' connection and the settings are in place.
        gl.Module1.Conn.ConnectionString = db.ConnectionString
        Call New JiBenXinXi.fuzhi数据库引用().Fuzhi赋值(db.ConnectionString)
        gl.Module1.G_Shezhi.G_zhangTao = "001"
        gl.Module1.G_Shezhi.G_yonghu = "admin"
        gl.Module1.G_Shezhi.G_ZhuTi = "zt1"
        gllei = New gl.gl(True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The shared connection is closed first, because SqlConnection refuses a new
        ' ConnectionString while it is open and the next test's constructor sets one.
        gl.Module1.Conn.Close()
        db.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text, or Nothing when there is no row. The
    ''' delete checks rely on that Nothing.
    ''' </summary>
    Private Function Scalar(sql As String) As String
        Dim t As DataTable = gllei.GetDataTable(sql)
        If t.Rows.Count = 0 Then Return Nothing
        Return t.Rows(0)(0).ToString
    End Function

    <Fact>
    Public Sub YongHuChecksAdminPassword()
        ' The stored password is produced by the same Pass加密 call and argument that the check has
        ' to match. "" means accepted, and any other text is a refusal, including for an empty
        ' password.
        gllei.W("用户账户", "admin", "zhi1", New TextSet.PassWordzh2().Pass加密("pw1", 2010))
        Dim yh As New JiBenXinXi.YongHu("")
        Assert.Equal("", yh.YangZheng验证("admin", "pw1"))
        Assert.NotEqual("", yh.YangZheng验证("admin", "pw2"))
        Assert.NotEqual("", yh.YangZheng验证("admin", ""))
    End Sub

    ' User u2 of set 001, with one more column set.
    Private Sub AddU2(col As String, value As String)
        Dim sj As New gl.shuju数据控制
        sj.Begin("yonghu", "Bid='u2'")
        sj("zhangtao") = "001" : sj("Bid") = "u2" : sj("Nameid") = "u2" : sj(col) = value
        sj.update()
    End Sub

    <Fact>
    Public Sub UserEntityChoiceIsReadAtNextLogin()
        AddU2("zhuti", "zt1")
        Dim yh As New JiBenXinXi.YongHu("001")
        yh.HSZTbid("u2") = "zt2"
        ' A second, new YongHu reads zt2, so the choice made through the first instance was stored
        ' rather than kept only in memory.
        Assert.Equal("zt2", New JiBenXinXi.YongHu("001").HSZTbid("u2"))
    End Sub

    ' The account-set right is read from the user's own row; an empty user has no entities.
    <Fact>
    Public Sub AccountSetRightIsReadFromTheUsersRow()
        AddU2("Quanxian", "账套管理员权限设定<>账套管理员<>1")
        Dim yh As New JiBenXinXi.YongHu("001")
        Assert.True(yh.jiance检测账套级管理("", "报表", "u2"))
        Assert.Equal("", yh.get用户可操作主体(""))
    End Sub

    ' The user picker picks, and a later cancel returns nothing.
    <Fact>
    Public Sub UserPickerCancelledReturnsNothing()
        ' One answer per dialog: the first sets GYongHuBid to admin, and the second closes the
        ' dialog without picking anyone.
        Dim picks As New Queue(Of String)({"admin", ""})
        Dim t As New Timer With {.Interval = 300}
        ' The timer ticks inside each modal dialog's message loop. Exit For follows Close because
        ' the loop walks OpenForms directly, and closing a form changes that collection.
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is JiBenXinXi.frm选择用户 Then
                                       Dim p As String = picks.Dequeue()
                                       If p <> "" Then CType(f, JiBenXinXi.frm选择用户).GYongHuBid = p
                                       f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Dim yh As New JiBenXinXi.YongHu("001")
        Assert.Equal("admin", yh.ShowYongHufrom("", "", "", True))
        Assert.Null(yh.ShowYongHufrom("", "", "", True))
        t.Stop()
    End Sub

    <Fact>
    Public Sub ZhangTaoLeiListsSeedSetAndDate()
        Dim zt As New JiBenXinXi.ZhangTaoLei
        Dim lb As New ListBox
        zt.ZangTaoTable(lb)
        Assert.True(lb.Items.Contains("默认账套"))
        Assert.Equal("001", zt.getBID固定号("默认账套"))
        ' The seeded set 001 starts on 2024-01-01.
        Assert.Equal(#1/1/2024#, zt.RiQi("001"))
        ' Closings of months 2, 4, 3 of 2024: the last closed is April, the next to close is May.
        Using c As New SqlClient.SqlConnection(db.ConnectionString)
            c.Open()
            ' The closings are inserted as 2, 4, 3, so the results reflect the highest month
            ' rather than the last one inserted. The next date to close is the last day of May.
            For Each m In {"2", "4", "3"}
                Dim cmd As New SqlClient.SqlCommand("insert into ztedit (Zhangtao, nian, Lei, Name, zhi1) values ('001', '2024', '帐套流程控制', '结帐记录', @p0)", c)
                cmd.Parameters.AddWithValue("@p0", m)
                cmd.ExecuteNonQuery()
            Next
        End Using
        Assert.Equal("2024年4月", zt.JieZhangjindate("001"))
        Assert.Equal(#5/31/2024#, zt.GetDaiJiezhangdate待结账日期("001"))
    End Sub

    <Fact>
    Public Sub MessageSentShownAndDeletedByReceiver()
        Dim x As New JiBenXinXi.XiaoXi
        ' Appending "" turns Nothing into "", so either return value counts as success.
        Assert.Equal("", x.FaSong发送("u1", "标题一", "内容", 1, False) & "")
        Dim g As New FlexCell.Grid
        x.show我的消息(g, "u1")
        Assert.Equal("标题一", g.Cell(1, 2).Text)
        ' The message bid is carried in the Tag of row 1, column 0. The user is switched to u1 so
        ' that the delete runs as the receiver.
        Dim bid As String = g.Cell(1, 0).Tag
        gl.Module1.G_Shezhi.G_yonghu = "u1"
        Assert.Equal("", New JiBenXinXi.XiaoXi().del接收用户删除(bid))
        Assert.Equal(0, x.GetMe发送给我的消息("u1").Rows.Count)
    End Sub

    <Fact>
    Public Sub OnlineRowShownAndStaleRowPurged()
        Dim m As New JiBenXinXi.IPJianKong监控
        Dim now As Date = #3/5/2024 10:00:00 AM#
        ' One row is stamped now and another 700 seconds earlier. A 100000-second window shows
        ' both, and the 600-second purge removes only the older one, since 700 > 600.
        m.R写在线("127.0.0.1", now, "1.1", "001", "默认账套", "admin", "", "管理员", "zt1", "主体", "pc1", "")
        m.R写在线("127.0.0.2", now.AddSeconds(-700), "1.1", "001", "默认账套", "u1", "", "用户", "zt1", "主体", "pc2", "")
        Dim t As DataTable = m.GetZaiXianTab看在线(now, 100000)
        Assert.Equal(2, t.Rows.Count)
        m.Delrow删除超时(now, 600)
        t = m.GetZaiXianTab看在线(now, 100000)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("127.0.0.1", t.Rows(0)("ip").ToString)
    End Sub

    <Fact>
    Public Sub CodeRuleSavedOnlyWhenValid()
        Dim f As New JiBenXinXi.Form编号规则定议
        Assert.Equal("", f.Save规则("部门", "2,2,2"))
        ' "2,a" is refused, and the stored rule is still 2,2,2 afterwards, so a refused rule
        ' overwrites nothing.
        Assert.NotEqual("", f.Save规则("部门", "2,a"))
        Assert.Equal("2,2,2", gllei.R("001", "", "编码规则", "部门", "zhi1"))
    End Sub

    <Fact>
    Public Sub DepartmentAddEditDeleteUnderCodeRule()
        gllei.W("001", "", "编码规则", "部门", "zhi1", "2,2")
        Dim b As New JiBenXinXi.bumenlei("zt1")
        Assert.Equal("", b.Add("01", "财务部", "", "0", "zt1"))
        ' Under rule 2,2, the three-character code 012 is refused.
        Assert.NotEqual("", b.Add("012", "错号", "", "0", "zt1"))
        Dim bid As String = Scalar("select bid from ztdanwei where zhangtao='001' and zhuti='zt1' and bh='01'")
        Assert.Equal("", b.edit(bid, "01", "财务科", "", "0", "zt1"))
        Assert.Equal("财务科", b.Rrow(bid, "zt1")("Name").ToString)
        Assert.Equal("", b.del(bid, "zt1", "财务科"))
        ' After del the bid has no row left, so Scalar returns Nothing.
        Assert.Null(Scalar("select bid from ztdanwei where bid='" & bid & "'"))
    End Sub

    <Fact>
    Public Sub EntityAddedAndNamed()
        gllei.W("001", "", "编码规则", "核算主体", "zhi1", "2,2")
        Dim z As New JiBenXinXi.zhuTilei核算主体类
        Assert.Equal("", z.add("01", "总部", "单位", "张三", #1/1/2024#, "总部", "总部全称"))
        ' The new entity's bid is read from ztedit's name column, using the code 01 held in zhi8.
        Dim bid As String = Scalar("select name from ztedit where zhangtao='001' and lei='核算主体' and zhi8='01'")
        Assert.Equal("总部", z.GetName(bid))
        Assert.Equal("总部全称", z.GetAllName(bid))
    End Sub

    <Fact>
    Public Sub PickerOfAMarkListReadsItsTable()
        Dim ty As New TongYong.TongYongData("公共标记设置")
        ty.Add()
        ty.GBRow("Zhangtao") = "001" : ty.GBRow("Zztid") = "zt1" : ty.GBRow("biaojiname") = "账套报表体系名称"
        ty.GBRow("bianhao") = "0001" : ty.GBRow("name") = "体系一"
        ' Appending "" lets either Nothing or "" from update count as success.
        Assert.Equal("", ty.update() & "")
        Dim sel As New JiBenXinXi.SelectGet("公共标记设置", "账套报表体系名称")
        Assert.Equal("体系一", sel.Show("0001", JiBenXinXi.SelectGet.Get方法.getRow)("name").ToString)
    End Sub

    <Fact>
    Public Sub ProjectCategoryRuleCheckedAndDetailsKept()
        Dim x As New JiBenXinXi.XiangMu
        Assert.Equal("", x.add("工程", "2,2", ""))
        ' "2,x" is refused with a message that starts 项目编号分级设置中出错, and the category is not added.
        Assert.StartsWith("项目编号分级设置中出错", x.add("工程二", "2,x", ""))
        Dim cat As String = Scalar("select Bid from XiangMuFenLei where XiangMuName='工程'")
        Dim w As New JiBenXinXi.XiangMuWeiHuLei(cat, "")
        w.bxm.Add()
        w.bxm.GBRow("bh") = "01"
        w.bxm.GBRow("name") = "一号楼"
        w.bxm.GBRow("zhangtao") = "001"
        w.bxm.GBRow("Zztid") = "zt1"
        w.bxm.GBRow("XiangMuName") = cat
        ' The detail row is tied to its category by putting the category's Bid into XiangMuName.
        Assert.Equal("", w.bxm.update(""))
        Assert.Equal("一号楼", Scalar("select name from XiangMuMingXi where XiangMuName='" & cat & "'"))
    End Sub

    <Fact>
    Public Sub CustomerSavedThroughItsModule()
        Dim t As New TongYong.TongYongData("客商设置")
        t.Col(TongYong.TongYongData.sx属性.[Where]) = "zhangtao='001'"
        t.Add()
        t.GBRow("bianhao") = "01"
        t.GBRow("name") = "甲公司"
        t.GBRow("leixing") = "客户"
        t.GBRow("zhangtao") = "001"
        Assert.Equal("", t.update(""))
        Assert.Equal("客户", Scalar("select leixing from keshang where zhangtao='001' and name='甲公司'"))
    End Sub

    <Fact>
    Public Sub AccountSetProjectWithSubItemIsKept()
        Dim p As New JiBenXinXi.zhangtaoxiangmu
        Assert.Equal("", p.Save项目("", "工程项目", "2,2"))
        ' The same name is refused the second time, and the rule "2,x" is refused as well, so
        ' GetTab's first row is the only 工程项目.
        Assert.NotEqual("", p.Save项目("", "工程项目", "2,2"))
        Assert.NotEqual("", p.Save项目("", "其他", "2,x"))
        Dim bid As String = p.GetTab().Rows(0)("bid").ToString
        Dim t As New TongYong.TongYongData("账套级项目维护")
        t.Col(TongYong.TongYongData.sx属性.[Where]) = "zhangtao='001' and XiangMuName='" & bid & "'"
        t.Col(TongYong.TongYongData.sx属性.编号规则) = "2,2"
        t.Add()
        t.GBRow("bh") = "01"
        t.GBRow("name") = "子项"
        t.GBRow("zhangtao") = "001"
        t.GBRow("XiangMuName") = bid
        Assert.Equal("", t.update(""))
        ' Deleting the project is refused while the 子项 row saved under it still exists.
        Assert.NotEqual("", p.Del项目(bid))
    End Sub

    <Fact>
    Public Sub NoticeSavedIsReadByMainWindowQuery()
        Dim f As New JiBenXinXi.Frm通知1
        Dim tb As New TextBox With {.Text = "本月25日结账"}
        f.Save通知("账套级", tb)
        ' And binds tighter than Or, so the query takes set 001's rows named zt1 together with its
        ' rows named 账套级.
        Dim t As DataTable = gllei.GetDataTable("select zhi6,zhi4,name from ztedit where Zhangtao='001' and name ='zt1' or Zhangtao='001' and name ='账套级'")
        Assert.Equal("本月25日结账", t.Rows(0)("zhi6").ToString)
        Dim back As New TextBox
        f.Load通知("账套级", back)
        ' Loading into a new TextBox brings back the saved font size along with the notice.
        Assert.Equal(tb.Font.Size, back.Font.Size)
    End Sub

    <Fact>
    Public Sub JianDansetListIsSavedInGGJiLuAndReadBack()
        Dim js As New JiBenXinXi.JianDanset简单设置("账表查询命令设置", "001", "", "admin", "2,2")
        Assert.Equal("", js.save("01", "q1", "tag1"))
        Dim bid As String = Scalar("select bid from GGJiLu where XiangMu='账表查询命令设置' and YongHu='admin'")
        Dim back As New JiBenXinXi.JianDanset简单设置("账表查询命令设置", "001", "", "admin", "2,2")
        ' Edit loads the saved row by its bid, and the indexer then gives back the name and Tag
        ' that were saved.
        Assert.Equal("", back.Edit(bid))
        Assert.Equal("q1", back(JiBenXinXi.JianDanset简单设置.Lie数据列.name))
        Assert.Equal("tag1", back(JiBenXinXi.JianDanset简单设置.Lie数据列.Tag))
    End Sub

    <Fact>
    Public Sub MessageToALongerIdIsNotShownAndReadMarkIsExact()
        Dim x As New JiBenXinXi.XiaoXi
        x.FaSong发送("u12", "给u12", "内容", 1, False)
        x.FaSong发送("xu1", "给xu1", "内容", 1, False)
        x.FaSong发送("u12,u1", "给两人", "内容", 1, False)
        Dim t As DataTable = x.GetMe发送给我的消息("u1")
        ' Only "u12,u1" names u1 as a whole id. Neither u12 nor xu1 contains u1 as a complete
        ' entry, so one message is listed.
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("给两人", t.Rows(0)("biaoti").ToString)
        gl.Module1.G_Shezhi.G_yonghu = "u1"
        ' The message is opened as u1, and afterwards the first row's icon key reads "open".
        Using f As New JiBenXinXi.XiaoXiShow3(t.Rows(0)("bid").ToString)
            f.Show()
        End Using
        Dim g As New FlexCell.Grid
        x.show我的消息(g, "u1")
        Dim d As Object = GetType(FlexCell.Cell).GetProperty("D", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(g.Cell(1, 1))
        Assert.Equal("open", d.GetType().GetField("ImageKey").GetValue(d).ToString)
    End Sub

    <Fact>
    Public Sub OpenedMessageListsOnlyTheSendersMessagesToMe()
        Dim x As New JiBenXinXi.XiaoXi
        x.FaSong发送("u12", "给u12", "内容", 1, False)
        x.FaSong发送("u1", "给u1", "内容", 1, False)
        gl.Module1.G_Shezhi.G_yonghu = "u1"
        Using f As New JiBenXinXi.XiaoXiShow3(Scalar("select bid from xiaoxi where biaoti='给u1'"))
            f.Show()
            Dim g As FlexCell.Grid = CType(f.Controls.Find("Grid1", True)(0), FlexCell.Grid)
            ' The header plus one row: 给u1 is listed, while 给u12 from the same sender is not.
            Assert.Equal(2, g.Rows)
            Assert.Equal("给u1", g.Cell(1, 1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub SecondSendFromOneInstanceKeepsItsOwnAttachment()
        Dim x As New JiBenXinXi.XiaoXi
        Assert.Equal("", x.FaSong发送("u1", "一", "内容", 1, False) & "")
        ' The private bWenJian field is read by reflection so that a file can be attached between
        ' the two sends.
        Dim fs As Object = GetType(JiBenXinXi.XiaoXi).GetField("bWenJian", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(x)
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, "附件")
        Assert.Equal("", fs.bxfilelei.AddFile("", path) & "")
        IO.File.Delete(path)
        Assert.Equal("", x.FaSong发送("u1", "二", "内容", 1, False) & "")
        Dim bid As String = Scalar("select bid from xiaoxi where biaoti='二'")
        Assert.Equal("1", Scalar("select Wenjiandaxiao from xiaoxi where biaoti='二'"))
        ' The second message holds "1" in Wenjiandaxiao and exactly one filesave row under its own
        ' bid.
        Assert.Equal("1", Scalar("select count(*) from filesave where xitong='" & bid & "'"))
    End Sub

    <Fact>
    Public Sub KeywordSavedTwiceInAddModeIsStoredOnce()
        Using f As New JiBenXinXi.Frmgj关键字定义
            f.Show()
            Dim cb As ComboBox = CType(f.Controls.Find("ComboBox1", True)(0), ComboBox)
            cb.SelectedIndex = cb.Items.IndexOf("系统用户管理")
            f.Controls.Find("TextBox1", True)(0).Text = "关键字一"
            Dim save As Button = CType(f.Controls.Find("Button1", True)(0), Button)
            save.PerformClick()
            f.Controls.Find("TextBox3", True)(0).Text = "别名"
            ' The second click, after the alias is typed, must change the saved keyword rather
            ' than add another, so the count stays 1 and name2 becomes 别名.
            save.PerformClick()
        End Using
        Assert.Equal("1", Scalar("select count(*) from Guize_Key where name='关键字一'"))
        Assert.Equal("别名", Scalar("select name2 from Guize_Key where name='关键字一'"))
    End Sub

    <Fact>
    Public Sub TemplateRuleNumbersLoadsAndPagesWithinItsDepartment()
        ' A rule with no where and no special condition: a department picked from 部门设置, and a
        ' number counted per department.
        Using c As New SqlClient.SqlConnection(db.ConnectionString)
            c.Open()
            For Each q In {"insert into datatab (tabName, shuxing, zhi) values ('费用计划', '表名', 'FeiYongKongzhi_JiHuaAndShiyong'), ('费用计划', 'Bid名称', 'Bid')",
                    "insert into Guize_Key (guizename, Bid, name, texing, shuxing) values ('费用计划', 'k1', '部门', '文本', '保存的数据库列&*5#danwei;;%#保存时的取值&*5#tag;;%#选择项目&*5#部门设置;;%#选择时grid的text得到的项目列&*5#name;;%#选择时grid的tag得到的项目列&*5#bid'), ('费用计划', 'k2', '编号', '编号', '保存的数据库列&*5#Bianhao;;%#规则关键字&*5#danwei')",
                    "insert into MoBanDuiYing (bid, Bianhao, filename, guizi) values ('m1', '01', '计划', '费用计划')",
                    "insert into FeiYongKongzhi_JiHuaAndShiyong (Bid, danwei, Bianhao) values ('b1', 'd1', '00001'), ('b2', 'd1', '00003'), ('b3', 'd2', '00002')"}
                ' The seeded plan rows are b1 (d1, 00001), b2 (d1, 00003) and b3 (d2, 00002).
                Call New SqlClient.SqlCommand(q, c).ExecuteNonQuery()
            Next
        End Using
        Dim g As New FlexCell.Grid With {.Rows = 2, .Cols = 3}
        g.Cell(1, 1).Tag = "k1" : g.Cell(1, 2).Tag = "k2"
        Dim gz As New JiBenXinXi.Cla模板规则设定(g, "m1")
        gz.SetGeShi()
        Dim t As New DataTable : t.Columns.Add("Bianhao") : t.Rows.Add("00001") : t.Rows.Add("00002")
        ' With 00001 and 00002 taken and no gap between them, fill mode gives 00003.
        Assert.Equal("00003", gz.GetBianHao自动编号(t, "Bianhao", JiBenXinXi.Cla模板规则设定.BuOrTian填补.t填补))
        g.Cell(1, 1).Tag = "d1"
        ' With d1 picked, the highest d1 number is 00003, so the next is 00004.
        Assert.Equal("00004", gz.BianHao计算编号且执行("k2"))
        Assert.Equal("", gz.Edit("b1", JiBenXinXi.Cla模板规则设定.Edit显示方式.可改) & "")
        Assert.Equal("00001", g.Cell(1, 2).Text)
        ' Paging down from b1 lands on b2, the next d1 row. It skips b3, whose 00002 lies between
        ' 00001 and 00003 but belongs to d2.
        gz.UPOpen上张下张("b1", JiBenXinXi.Cla模板规则设定.Edit显示方式.可改, JiBenXinXi.Cla模板规则设定.sx上下.down)
        Assert.Equal("b2", gz.bBid当前)
        ' A rule on another table, with a special condition on its account-set column.
        For Each q In {"insert into datatab (tabName, shuxing, zhi) values ('单位', '表名', 'ztdanwei'), ('单位', 'Bid名称', 'bid'), ('单位', '特别数据列', 'Zhangtao')",
                "insert into Guize_Key (guizename, Bid, name, texing, shuxing) values ('单位', 'k5', '分组', '文本', '保存的数据库列&*5#zhi1;;%#保存时的取值&*5#tag'), ('单位', 'k6', '编号', '编号', '保存的数据库列&*5#bh;;%#规则关键字&*5#zhi1')",
                "insert into MoBanDuiYing (bid, Bianhao, filename, guizi) values ('m2', '02', '单位', '单位')",
                "insert into ztdanwei (Zhangtao, bid, zhi1, bh) values ('001', 'x1', 'g', '00001')"}
            ' SQLdel is used here only to run each insert through gllei's connection.
            gllei.SQLdel(q)
        Next
        g.Cell(1, 1).Tag = "k5" : g.Cell(1, 2).Tag = "k6"
        gz = New JiBenXinXi.Cla模板规则设定(g, "m2")
        gz.SetGeShi()
        g.Cell(1, 1).Tag = "g"
        ' Group g already holds 00001 in set 001, so the next number is 00002.
        Assert.Equal("00002", gz.BianHao计算编号且执行("k6"))
    End Sub
End Class
