' The database as the program reaches it: System.Data.SqlClient (Mono's, as the program runs)
' against the SQL Server stand-in with the shipped schema and seed rows.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

Public Class SqlServerTests
    Implements IDisposable

    Private ReadOnly db As New SqlStandIn()

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    Private Function Table(sql As String, Optional cs As String = Nothing) As DataTable
        Dim t As New DataTable
        Using ad As New SqlDataAdapter(sql, If(cs, db.ConnectionString))
            ad.Fill(t)
        End Using
        Return t
    End Function

    Private Function Exec(cs As String, sql As String, ParamArray p() As SqlParameter) As Integer
        Using c As New SqlConnection(If(cs, db.ConnectionString))
            c.Open()
            Dim cmd As New SqlCommand(sql, c)
            cmd.Parameters.AddRange(p)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' LedgerData.ReadEditValue: select * … where lei=@p0 and name=@p1, zhiK read at ordinal K+1.
    <Fact>
    Public Sub ParameterisedSelectReadsSeedRows()
        Using c As New SqlConnection(db.ConnectionString)
            Dim cmd As New SqlCommand("select * from edit where lei=@p0 and name=@p1 order by id", c)
            cmd.Parameters.AddWithValue("@p0", "版本信息")
            cmd.Parameters.AddWithValue("@p1", "最新版本")
            Dim t As New DataTable
            Call New SqlDataAdapter(cmd).Fill(t)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("1.1", t.Rows(0).Item(2).ToString())
            Assert.Equal("", t.Rows(0).Item("zhi2").ToString())
        End Using
        ' Case-insensitive as Chinese_PRC_CI_AS; 最新号 is empty like line 10 of the default edit.txt.
        Dim u = Table("select zhi1 from EDIT where LEI='自动更新程序' and Name='最新号'")
        Assert.Equal("", u.Rows(0)(0).ToString())
    End Sub

    ' LedgerData.SaveEditValue: SqlDataAdapter + SqlCommandBuilder insert, update, delete on edit.
    <Fact>
    Public Sub BuilderInsertUpdateDeleteOnEdit()
        Using c As New SqlConnection(db.ConnectionString)
            Dim cmd As New SqlCommand("select * from edit where lei=@p0 and name=@p1 order by id", c)
            cmd.Parameters.AddWithValue("@p0", "测试")
            cmd.Parameters.AddWithValue("@p1", "甲")
            Dim ad As New SqlDataAdapter(cmd)
            Dim cb As New SqlCommandBuilder(ad)
            Dim ds As New DataSet
            ad.Fill(ds, "edit")
            Dim dr = ds.Tables("edit").NewRow()
            dr(0) = "测试" : dr(1) = "甲" : dr(3) = "一" : dr("shijian") = New Date(2014, 11, 9, 21, 44, 32, 705)
            ds.Tables("edit").Rows.Add(dr)
            ad.Update(ds, "edit")

            ds = New DataSet
            ad.Fill(ds, "edit")
            Assert.Equal("一", ds.Tables("edit").Rows(0)("zhi2").ToString())
            ds.Tables("edit").Rows(0).Item(3) = "二"
            Assert.Equal(1, ad.Update(ds, "edit"))

            ds = New DataSet
            ad.Fill(ds, "edit")
            Assert.Equal("二", ds.Tables("edit").Rows(0)("zhi2").ToString())
            ds.Tables("edit").Rows(0).Delete()
            Assert.Equal(1, ad.Update(ds, "edit"))
        End Using
        Assert.Equal(0, Table("select * from edit where lei='测试'").Rows.Count)
    End Sub

    ' shuju数据控制.Begin/update: a plain select top 1 with the builder; a datetime written as a
    ' literal still matches in the builder's WHERE.
    <Fact>
    Public Sub BuilderOnPlainTopSelect()
        Exec(Nothing, "insert into BaoBiaoName (bid, name, shijian) values ('b1', '表一', '2014-1-5 8:00')")
        Using c As New SqlConnection(db.ConnectionString)
            Dim ad As New SqlDataAdapter(New SqlCommand("select top 1 * from BaoBiaoName where bid='b1'", c))
            Dim cb As New SqlCommandBuilder(ad)
            Dim ds As New DataSet
            ad.Fill(ds, "b")
            Assert.Equal(New Date(2014, 1, 5, 8, 0, 0), ds.Tables("b").Rows(0)("shijian"))
            ds.Tables("b").Rows(0)("name") = "表二"
            Assert.Equal(1, ad.Update(ds, "b"))
        End Using
        Assert.Equal("表二", Table("select name from BaoBiaoName where bid='b1'").Rows(0)(0))
    End Sub

    ' shuju数据控制.Begin and ZhangTaoLei: select top N, and delete T where without FROM.
    <Fact>
    Public Sub SelectTopAndDeleteWithoutFrom()
        Exec(Nothing, "insert into edit (lei, name, zhi4) values ('帐套管理', '002', '2')")
        Assert.Equal(1, Table("select top 1 * from edit where lei='帐套管理' order by zhi4").Rows.Count)
        Assert.Equal("001", Table("select top 1 * from edit where lei='帐套管理' order by zhi4").Rows(0).Item(1).ToString())
        Assert.Equal(2, Table("select top 2 * from edit where lei='帐套管理' union select * from edit where lei='帐套管理'").Rows.Count)
        Assert.Equal(1, Exec(Nothing, "delete edit where lei='帐套管理' and name='002'"))
    End Sub

    ' START.ConnCS: a refused login ends in 登录失败。; an unknown catalog is 4060.
    <Fact>
    Public Sub RefusedLogin()
        Dim ex = Assert.Throws(Of SqlException)(Sub() Exec(db.ConnectionStringFor("JiTuanGuanKong", "sa", "x"), "select 1"))
        Assert.Equal(18456, ex.Number)
        Assert.True(ex.Message.EndsWith("登录失败。"), ex.Message)
        ex = Assert.Throws(Of SqlException)(Sub() Exec(db.ConnectionStringFor("NoSuchDb", "sa", ""), "select 1"))
        Assert.Equal(4060, ex.Number)
        Assert.True(ex.Message.EndsWith("登录失败。"), ex.Message)
    End Sub

    ' frm数据库 and sqlbeifenhuifu: backup, then restore into a new catalog and over the old one.
    <Fact>
    Public Sub BackupThenRestore()
        Dim master = db.ConnectionStringFor("master", "sa", "")
        Dim bak = Path.Combine(db.DataDir, "JiTuanGuanKong.bak")
        Exec(master, "backup database @dbname to disk=@disk", New SqlParameter("@dbname", "JiTuanGuanKong"), New SqlParameter("@disk", bak))
        Exec(Nothing, "update edit set zhi1='9.9' where lei='版本信息'")
        Exec(master, "RESTORE FILELISTONLY FROM DISK = @disk", New SqlParameter("@disk", bak))
        Exec(master, "CREATE DATABASE  [副本]")
        Exec(master, " RESTORE DATABASE @db FROM DISK=@disk with replace ", New SqlParameter("@db", "副本"), New SqlParameter("@disk", bak))
        Dim ad As New SqlDataAdapter("select * from master.dbo.sysdatabases where name=@name", master)
        ad.SelectCommand.Parameters.AddWithValue("@name", "副本")
        Dim t As New DataTable
        ad.Fill(t)
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("1.1", Table("select zhi1 from edit where lei='版本信息'", db.ConnectionStringFor("副本", "sa", "")).Rows(0)(0))
        Exec(master, " RESTORE DATABASE @db FROM DISK=@disk with move 'JiTuanGuanKong_Data' to @data ,move 'JiTuanGuanKong_Log' to @log ",
             New SqlParameter("@db", "JiTuanGuanKong"), New SqlParameter("@disk", bak), New SqlParameter("@data", "x_Data.mdf"), New SqlParameter("@log", "x_Log.ldf"))
        Assert.Equal("1.1", Table("select zhi1 from edit where lei='版本信息'").Rows(0)(0))
        Dim ex = Assert.Throws(Of SqlException)(Sub() Exec(master, "CREATE DATABASE [副本]"))
        Assert.Equal(1801, ex.Number)
    End Sub

    ' Frm存储表设置3: the CREATE TABLE / alter / CREATE INDEX batch, then the count(id) exists check.
    <Fact>
    Public Sub ReportTableBatchAndErrors()
        Dim ex = Assert.Throws(Of SqlException)(Sub() Table("select count(id) as shu from [BaoBiaoShuJu501]"))
        Assert.Equal(208, ex.Number)
        Exec(Nothing, "    CREATE TABLE [dbo].[BaoBiaoShuJu501] (	 [Id] [bigint] IDENTITY (1, 1) NOT NULL ,	[baobiaoBid] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ,[row] [bigint] NULL ,[text] [varchar] (3600) COLLATE Chinese_PRC_CI_AS NULL )" &
             " alter table BaoBiaoShuJu501 add primary key (id) CREATE NONCLUSTERED INDEX IX_BaoBiaoShuJu ON BaoBiaoShuJu501(baobiaoBid,row)")
        Assert.Equal(0, Table("select count(id) as shu from [BaoBiaoShuJu501]").Rows(0)("shu"))
        Exec(Nothing, "insert into BaoBiaoShuJu501 (baobiaoBid, row) values ('a', 5)")
        Assert.Equal(1, Table("select * from BaoBiaoShuJu501 where row='5' and len(baobiaoBid)=1").Rows.Count)
        ex = Assert.Throws(Of SqlException)(Sub() Table("select nosuch from edit"))
        Assert.Equal(207, ex.Number)
        Dim now = CDate(Table("select   getdate() as time").Rows(0)(0))
        Assert.True(Math.Abs((now - Date.Now).TotalMinutes) < 1)
    End Sub

    ' Messages larger than a packet: an ntext value of 20000 characters both ways.
    <Fact>
    Public Sub LongValuesCrossPackets()
        Dim s As New String("字"c, 20000)
        Exec(Nothing, "insert into XiaoXi (bid, neirong) values (@bid, @n)", New SqlParameter("@bid", "x"), New SqlParameter("@n", s))
        Assert.Equal(s, Table("select neirong from XiaoXi where bid='x'").Rows(0)(0))
    End Sub
End Class
