Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class StartTests
    ''' <summary>
    ''' Invokes a private parameterless instance method by name, so the form's own startup steps run
    ''' without showing it.
    ''' </summary>
    Private Shared Sub CallPrivate(ByVal o As Object, ByVal name As String)
        o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, Nothing)
    End Sub

    ''' <summary>
    ''' Reads a control through its non-public instance property, since the designer's controls are
    ''' not public members here.
    ''' </summary>
    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Control
        Return CType(f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
    End Function

    <Fact>
    Public Sub StartReadsSettingsAndReachesTheDatabaseThroughTheConnectionDialog()
        ' A fresh folder serves as G_LuJing, so the settings files ReadFile reads and writes land
        ' there and are found empty at first.
        Dim dir = Path.Combine(Path.GetTempPath(), "start" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Using db As New SqlStandIn()
            gl.Module1.G_LuJing = dir
            gl.Module1.Connstr = ""
            Dim st As New 集团协同管控.START()
            CallPrivate(st, "ReadFile")
            ' A second start reads the default file it wrote: the user must come back as sa.
            gl.Module1.Connstr = ""
            CallPrivate(st, "ReadFile")
            Assert.Equal("sa", gl.Module1.G_DataYongHu)
            Assert.Contains("user id=sa;", gl.Module1.Connstr)

            ' Nothing listens on the default server here: ConnCS shows frmConnSet until a
            ' connection opens; the dialog is filled as a user would.
            gl.Module1.Conn.Close()
            gl.Module1.Conn.ConnectionString = db.ConnectionStringFor("JiTuanGuanKong", "sa", "").Replace("," & db.Port, ",1")
            ' A new frmConnSet is placed in the private connset1 field before ConnCS runs.
            st.GetType().GetField("connset1", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(st, New 集团协同管控.frmConnSet())
            Dim message As String = Nothing
            ' ConnCS waits while the dialog is open, so a WinForms timer, whose ticks run on the
            ' same UI thread, fills in and submits the dialog; it stops on the first visible one,
            ' so it acts only once.
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       Dim c = TryCast(f, 集团协同管控.frmConnSet)
                                       If c IsNot Nothing AndAlso c.Visible Then
                                           t.Stop()
                                           ' Label5 is read before any field changes, so message
                                           ' holds what the dialog showed after the failed
                                           ' connection.
                                           message = Ctl(c, "Label5").Text
                                           Ctl(c, "TextBox1").Text = "127.0.0.1," & db.Port
                                           Ctl(c, "TextBox2").Text = "JiTuanGuanKong"
                                           Ctl(c, "TextBox3").Text = "sa"
                                           Ctl(c, "TextBox4").Text = ""
                                           CType(Ctl(c, "Button1"), Button).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            CallPrivate(st, "ConnCS")
            Assert.Equal("无法连接远程服务器，请检测网络连接！", message)
            ' The dialog's server value, with the real port, has reached the shared connection.
            Assert.Contains("127.0.0.1," & db.Port, gl.Module1.Conn.ConnectionString)
            Dim rw As New ReadAndWriteText.ReadAndWriteText
            Assert.Equal("sa", New TextSet.PassWordzh2().Pass解密(rw.R(3, dir & "\edit.txt"), 2013))
            st.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub LoginRefusesADateBeforeTheSetsStartDate()
        Using db As New SqlStandIn()
            gl.Module1.Conn.Close()
            gl.Module1.Conn.ConnectionString = db.ConnectionString
            Call New JiBenXinXi.fuzhi数据库引用().Fuzhi赋值(db.ConnectionString)
            Dim f As New 集团协同管控.dengLu()
            ' dengLu_Load is called directly on the unshown form, and it fills ComboBox1 from the
            ' seeded database.
            f.GetType().GetMethod("dengLu_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
            Assert.Equal("默认账套", Ctl(f, "ComboBox1").Text)
            Ctl(f, "TextBox1").Text = "admin"
            Ctl(f, "TextBox2").Text = "admin"
            Dim messages As Integer
            ' Each tick closes every open form whose type is named MessageBoxForm and counts it.
            ' The list is copied first, because closing a form changes OpenForms.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each m As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If m.GetType().Name = "MessageBoxForm" Then messages += 1 : m.Close()
                                   Next
                               End Sub
            t.Start()
            Dim login As MethodInfo = f.GetType().GetMethod("Button1_Click_1", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' The flag is cleared first, so the assertion after each login shows only what that
            ' attempt set.
            gl.Module1.G_YiDengLu = False
            ' The seeded set starts on 2024-01-01: a day before it is refused.
            CType(Ctl(f, "DateTimePicker1"), DateTimePicker).Value = #12/31/2023#
            login.Invoke(f, {f, EventArgs.Empty})
            Assert.False(gl.Module1.G_YiDengLu)
            Assert.Equal(1, messages)
            CType(Ctl(f, "DateTimePicker1"), DateTimePicker).Value = Today
            login.Invoke(f, {f, EventArgs.Empty})
            ' The timer is disposed before the count is checked, and the count staying at 1 shows
            ' the accepted login raised no message.
            t.Dispose()
            Assert.True(gl.Module1.G_YiDengLu)
            Assert.Equal(1, messages)
            gl.Module1.G_YiDengLu = False
            f.Dispose()
            gl.Module1.Conn.Close()
        End Using
    End Sub

    ' Form数据维护 in replace mode: a save that fails keeps the table's old rows.
    <Fact>
    Public Sub ReplaceThatFailsKeepsTheOldRows()
        Using db As New SqlStandIn()
            gl.Module1.Conn.Close()
            gl.Module1.Conn.ConnectionString = db.ConnectionString
            ' gl.gl(False) runs the plain SQL here. Column a is not null, which is what makes the
            ' later replace fail.
            Dim lei As New gl.gl(False)
            lei.SQLdel("create table T1 (id bigint identity(1,1) not null primary key, a nvarchar(10) not null, b nvarchar(10) null)")
            lei.SQLdel("insert into T1 (a, b) values ('old', 'x')")
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each m As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' Setting DialogResult on a modal form closes it, so every
                                       ' message box is answered Yes.
                                       If m.GetType().Name = "MessageBoxForm" Then m.DialogResult = DialogResult.Yes
                                   Next
                               End Sub
            t.Start()
            Dim f As New 集团协同管控.Form数据维护
            f.Show()
            ' Controls.Find with searchAllChildren True also reaches controls inside containers,
            ' and (0) takes the first match.
            Dim c = Function(n As String) f.Controls.Find(n, True)(0)
            c("TextBox2").Text = "T1"
            CType(c("Button3"), Button).PerformClick()
            ' Only b is mapped: the new rows leave the required column a empty.
            CType(c("Grid2"), FlexCell.Grid).Cell(3, 3).Text = "b"
            c("TextBox3").Text = "T1"
            CType(c("RadioButton2"), RadioButton).Checked = True
            CType(c("Button4"), Button).PerformClick()
            t.Dispose()
            f.Dispose()
            ' The row written before the replace is still there with its value, so the failed save
            ' removed nothing.
            Assert.Equal("old", lei.GetDataTable("select a from T1").Rows(0)(0))
            gl.Module1.Conn.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LicenceCheckGivesTheFreeLevelForAMissingOrWrongRegistration()
        Dim zhuce = GetType(集团协同管控.START).Assembly.GetType("集团协同管控.zhuce注册代码")
        ' GetBanBenHao返回版本号 is shared, hence Invoke on Nothing; with all three arguments empty it
        ' returns 0.
        Assert.Equal(0, CInt(zhuce.GetMethod("GetBanBenHao返回版本号").Invoke(Nothing, New Object() {"", "", ""})))
        Using db As New SqlStandIn()
            gl.Module1.Conn.Close()
            gl.Module1.Conn.ConnectionString = db.ConnectionString
            Dim lei As New gl.gl(False)
            ' The loop runs twice: first without registration values, then after zhi1, zhi3 and
            ' zhi6 are written to the 系统设置 row. Both passes must end at level 0.
            For Each row In {False, True}
                If row Then lei.W("系统设置", "20141109214432705547", "zhi1", "Q55916215") : lei.W("系统设置", "20141109214432705547", "zhi3", "ABCQ-RRX") : lei.W("系统设置", "20141109214432705547", "zhi6", "1,2,3")
                lei.gShezhi公设置.G_GongGongOrKaifa = "1"
                ' The level is set to 4 and saved before zhuce注册 runs, so reading back 0 shows
                ' that zhuce注册 itself lowered it.
                lei.gShezhi公设置.G_bb版本ForGongGong = 4
                lei.SetG_Shezhi赋值设置()
                zhuce.GetMethod("zhuce注册").Invoke(Nothing, Nothing)
                lei.GetG_SheZhi得到设置()
                Assert.Equal(0, CInt(lei.gShezhi公设置.G_bb版本ForGongGong))
            Next
            ' The public-edition flag is process-wide: other tests run with the program's default.
            lei.gShezhi公设置.G_GongGongOrKaifa = ""
            lei.SetG_Shezhi赋值设置()
        End Using
    End Sub
End Class
