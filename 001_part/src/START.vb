' Runs the program's MDI start-up window. A one-shot timer reads the connection settings from
' edit.txt and tests the database. It then opens the KongZhi main window as an MDI child and works
' out the offset between the server clock and the local clock. After the version check and the
' login dialog, it fills the status bar and builds the two permission-filtered command trees. From
' then on, a repeating timer keeps the server-time display current, checks for updates and writes
' online records. Logging out and choosing another accounting subject repeat the settings load and
' the tree rebuild for the new user or subject.
Imports System.Data.SqlClient
Imports gl.Module1
Public Class START
    Dim bxform As KongZhi
    Dim gllei As gl.gl
    Dim mypass As New TextSet.PassWordzh2
    ''' <summary>
    ''' Local time of the previous clock tick. It starts at the Date default, below 1900-1-1, so the
    ''' first tick skips the gap check.
    ''' </summary>
    Dim bsjjl As Date
    Dim connset1 As frmConnSet
    ''' <summary>
    ''' Built for the logged-in account in w写登入信息. W写业务命令树 and the subject switch check rights
    ''' through it, so it must be rebuilt before either runs.
    ''' </summary>
    Dim byhlei As JiBenXinXi.YongHu
    Dim BTY As TongYong.TongYongData
    Dim ztlei As JiBenXinXi.ZhangTaoLei
    Dim bIpJianShi As JiBenXinXi.IPJianKong监控
    Dim ChaXueFrm As 集团协同管控.frmchaxue查询
    Private Sub START_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The start-up work runs from a one-shot timer, so Load returns before any database or
        ' dialog work starts.
        Time数据第一次加载.Enabled = True
    End Sub
    Private Sub w写登入信息()

        ' Reloads the shared settings first, so the status bar and the trees show the user who has
        ' just logged in.
        gllei.GetG_SheZhi得到设置()

        Me.ToolStripStatusLabel2.Text = "服务器地址：" & gl.Module1.G_ip
        Me.ToolStripStatusLabel8.Text = "当前核算主体：" & gllei.gShezhi公设置.G_ZhuTiName
        Me.ToolStripStatusLabel3.Text = "账套名称：" & gllei.gShezhi公设置.G_zhangTaoName
        Me.ToolStripStatusLabel4.Text = "用户名：" & gllei.gShezhi公设置.G_YongHuName
        Me.ToolStripStatusLabel6.Text = "账务日期：" & gllei.gShezhi公设置.G_nian & "年" _
        & gllei.gShezhi公设置.G_Yue & "月" & gllei.gShezhi公设置.G_ri & "日  "
        bxform.Label2.Text = gllei.gShezhi公设置.G_YongHuName & "  你好"
        bxform.bShow欢迎 = False

        bxform.Panel3.Visible = False
        bxform.Tiem特效.Enabled = True

        ' Rebuilt before the trees because W写业务命令树 checks rights through byhlei for the current
        ' account.
        byhlei = New JiBenXinXi.YongHu(gllei.gShezhi公设置.G_zhangTao)

        W写命令树()
        '写业务命令树
        W写业务命令树()
    End Sub
    ''' <summary>
    ''' Tests the connection by opening and closing it, and does so only while it is closed.
    ''' </summary>
    Private Sub ConnCS()

        On Error GoTo L0
        Me.ToolStripStatusLabel2.Text = "服务器：" & G_ip


        ' Opening and then closing at once only proves that the connection string works; no
        ' connection is left open.
        If Conn.State = ConnectionState.Closed Then
            Conn.Open()
            Conn.Close()

        End If
        Exit Sub
' On failure, it logs the error, shows the connection dialog with a hint, and calls itself again.
' It returns only after an open succeeds.
L0:

        Dim Cerror As New ReadAndWriteText.ReadAndWriteText
        Dim errnumber As Integer = Err.Number
        ' A login refusal, recognised by the message ending in 登录失败。, is mapped to case 6. Error
        ' number 5 gets the network message; any other number leaves the hint blank.
        If Strings.Right(Err.Description, 5) = "登录失败。" Then errnumber = 6
        Cerror.W(1, Err.Number & " " & Err.Description & " " & Now.ToString, G_LuJing & "\error.txt")
        connset1.Label5.Text = ""
        If errnumber = 5 Then connset1.Label5.Text = "无法连接远程服务器，请检测网络连接！"
        If errnumber = 6 Then connset1.Label5.Text = "数据库配置出错，请重新配置数据库连接信息。"


        connset1.ShowDialog()
        ' If the dialog leaves Connstr blank, the old connection strings are kept and the retry
        ' fails the same way.
        If Trim(Connstr) = "" Then
            MsgBox("请正常配置连接设置，如果你的系统为win7以上系统，请确定将本程序安装在了非系统盘！")
        Else
            Conn.ConnectionString = Connstr
            Conn1.ConnectionString = Connstr
        End If
        ConnCS()
    End Sub
    Private Sub ReadFile()
        Dim myRW As New ReadAndWriteText.ReadAndWriteText
        If myRW.R(1, G_LuJing & "\edit.txt") = "" Then
            Dim aX1 As System.IO.FileStream
            aX1 = System.IO.File.Create(G_LuJing & "\edit.txt")
            aX1.Close()
            Dim bX1 As New System.IO.StreamWriter(G_LuJing & "\edit.txt")
            bX1.WriteLine("localhost")
            bX1.WriteLine("JiTuanGuanKong")
            bX1.WriteLine(mypass.Pass加密("sa", 2013))
            bX1.WriteLine(mypass.Pass加密("", 2010))
            bX1.Close()
            ' This branch leaves Connstr unset, so the check below builds it from these defaults.
            G_ip = "127.0.0.1"
            G_Data = "JiTuanGuanKong"
            G_DataYongHu = "sa"
            G_DataMiMa = ""
        Else
            G_ip = myRW.R(1, G_LuJing & "\edit.txt")
            G_Data = myRW.R(2, G_LuJing & "\edit.txt")
            G_DataYongHu = mypass.Pass解密(myRW.R(3, G_LuJing & "\edit.txt"), 2013)
            G_DataMiMa = mypass.Pass解密(myRW.R(4, G_LuJing & "\edit.txt"), 2010)
            Connstr = "data source=" & G_ip & ";initial catalog=" & G_Data & _
            ";user id=" & G_DataYongHu & ";password=" & G_DataMiMa & ";"
        End If
        If Connstr = "" Then
            Connstr = "data source=" & G_ip & ";initial catalog=" & G_Data & _
            ";user id=" & G_DataYongHu & ";password=" & G_DataMiMa & ";"
        End If
        G_moren默认账套 = myRW.R(6, G_LuJing & "\edit.txt")
    End Sub
    Private Sub 注销ZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 注销ZToolStripMenuItem.Click
        ' Closes MDI children until one remains. It takes the last child unless that is the main
        ' window, and otherwise the first.
        Do While Me.MdiChildren.Length <> 1
            If Me.MdiChildren(Me.MdiChildren.Length - 1).Text <> "主窗口" Then
                Me.MdiChildren(Me.MdiChildren.Length - 1).Close()
            ElseIf Me.MdiChildren(0).Text <> "主窗口" Then
                Me.MdiChildren(0).Close()
            End If
        Loop
        ' Cleared first, so a dialog closed without logging in leaves the session as it was.
        G_ShuaXinXX = False
        ' The old user's settings: the clock timer reads the new ones in while the dialog is up.
        Dim jiu As gl.gl.g设置 = gllei.gShezhi公设置
        Dim c As New dengLu
        c.ShowDialog()
        c.Dispose()
        gllei.GetG_SheZhi得到设置()
        ' G_ShuaXinXX is set only by a completed login, so closing the dialog keeps the current
        ' session unchanged.
        If G_ShuaXinXX = True Then
            ' The old user's history row is ended as the exit does.
            bIpJianShi.RLiShiend历史写结束(gllei.GetIP(), G_MeTime.ToString("yyyy-MM-dd HH:mm:ss"), jiu.G_BanBen, jiu.G_zhangTao, jiu.G_zhangTaoName, jiu.G_yonghu, "", jiu.G_YongHuName, jiu.G_ZhuTi, jiu.G_ZhuTiName, gllei.GetIPName(), "应用了新的用户名", "")
            ' The new history row is started before the status bar and trees are rebuilt for the
            ' new user.
            DengLuHou登录后()
            w写登入信息()
            ' Opens the screen the user chose in their personal settings. An empty choice behaves
            ' like 主界面, and any unlisted value shows nothing extra.
            Select Case gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面
                Case ""
                    bxform.Visible = True
                Case "主界面"
                    bxform.Visible = True
                Case "我的报表"
                    bxform.Show功能("0503")
                Case "查询"
                    ChaXueFrm = New 集团协同管控.frmchaxue查询
                    ChaXueFrm.MdiParent = Me
                    ChaXueFrm.WindowState = FormWindowState.Maximized
                    ChaXueFrm.Show()
            End Select

        End If

    End Sub

    Private Sub START_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub T定时最大化_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T定时最大化.Tick
        Me.WindowState = FormWindowState.Maximized
        Me.T定时最大化.Enabled = False
    End Sub

    ''' <summary>
    ''' Each tick derives server time as local time minus G_TimeCha, shows it, and advances the
    ''' update and online-record counters.
    ''' </summary>
    Private Sub Timer服务器时间_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer服务器时间.Tick
        Rnd()
        ' Any failing step is skipped and the tick goes on, so a lost connection does not stop the
        ' clock display.
        On Error Resume Next

        Dim bs As Long
        If bsjjl > "1900-1-1" Then
            bs = DateDiff(DateInterval.Second, bsjjl, Now)
            ' Takes the absolute value of the gap: bs = -200 becomes -200 - (-400) = 200.
            If bs < 0 Then bs = bs - (bs * 2)
            ' A gap over 180 seconds since the last tick means the local clock jumped or the
            ' program was paused, so the server time and the offset are fetched again.
            If bs > 180 Then
                G_sqlTime = gllei.GetTime()
                G_MeTime = Now
                ' Offset in seconds, local minus server. For example, server 10:00:00 and local
                ' 10:00:30 give 30, so the display shows local time minus 30 seconds.
                G_TimeCha = DateDiff(DateInterval.Second, G_sqlTime, G_MeTime)
            End If
        End If
        G_MeTime = Now.AddSeconds(-G_TimeCha)
        bsjjl = Now
        Dim newFont As New Font("", 9)
        Dim g As Graphics = Me.CreateGraphics()

        Me.ToolStripStatusLabel7.Text = "服务器时间：" & G_MeTime.ToString("yyyy-MM-dd HH:mm:ss")
        ' Sizes the label to the measured text plus 100 pixels, so the whole timestamp fits.
        Me.ToolStripStatusLabel7.Width = g.MeasureString(Me.ToolStripStatusLabel7.Text, newFont).Width + 100
        g.Dispose()
        newFont.Dispose()

        gllei.GetG_SheZhi得到设置()
        If gllei.gShezhi公设置.G_zhangTaoName.ToString <> "" Then
            ' Counts ticks only while an account is open and wraps to 0 once it passes 1800.
            G_XiTongSetTime = G_XiTongSetTime + 1
            If G_XiTongSetTime > 1800 Then

                G_XiTongSetTime = 0

            End If
        End If


        '判断更新
        If G_XiTongSetTimeForGengXing > 3600 Then
            G_XiTongSetTimeForGengXing = 0
            Dim aX As New BanBen
            If gllei.gShezhi公设置.G_BanBen <> aX.BanBenHao Then
                If G_GengXing更新提示 = False Then
                    Select Case MsgBox("发现有新版本可以更新，是否现在执行更新？(本次提示后不更新，一小时后会强制更新)", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示")
                        Case MsgBoxResult.Yes
                            System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "updatenew.exe"))
                            End
                        Case Else
                            MsgBox("在一小时后系统会进行强制更新，系统会自动关闭，请及时保存数据！", MsgBoxStyle.Information, "提示")
                    End Select
                    ' Set after either answer, so the next mismatch goes straight to the forced
                    ' update.
                    G_GengXing更新提示 = True
                Else
                    MsgBox("系统要进行强制更新，确定后关闭！", MsgBoxStyle.Exclamation, "自动更新提示")
                    System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "updatenew.exe"))

                    End

                End If

            End If


        End If


        ' The online record is written when the counter passes 600 and is then reset. With the
        ' start value 597 from login, the first write falls on the fifth tick and later ones every
        ' 601 ticks.
        If G_XiTongSetTimeip > 600 Then
            G_XiTongSetTimeip = 0
            ' The timestamp goes through a formatted string and back to Date, which drops the
            ' fractional seconds before the write.
            bIpJianShi.R写在线(gllei.GetIP(), CDate(G_MeTime.ToString("yyyy-MM-dd HH:mm:ss")), gllei.gShezhi公设置.G_BanBen, gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_zhangTaoName, gllei.gShezhi公设置.G_yonghu, "", gllei.gShezhi公设置.G_YongHuName, gllei.gShezhi公设置.G_ZhuTi, gllei.gShezhi公设置.G_ZhuTiName, gllei.GetIPName, "")
        End If

        G_XiTongSetTimeForGengXing = G_XiTongSetTimeForGengXing + 1
        G_XiTongSetTimeip = G_XiTongSetTimeip + 1
    End Sub

    ''' <summary>
    ''' Builds TreeView1 from the 基础设置 commands of the main screen. Rows the user may not see get
    ''' their bianhao blanked before the codes are turned into a tree with four levels of two
    ''' characters.
    ''' </summary>
    Sub W写命令树()
        ' This tree checks rights through a YongHu built with an empty account, whereas the
        ' business tree uses byhlei.
        Dim bybh As New JiBenXinXi.YongHu("")

        Dim aTb1 As New DataTable

        Dim bianma类 As New gl.BianMaGuiZeJianCha
        Dim bJianKong As New gl.KongJian

        bxform.TreeView1.Nodes.Clear()


        aTb1 = gllei.GetDataTable("select * from mingling where zhu='基础设置' and jiemian='主界面'  order by bianhao")

        Dim i As Integer
        For i = 0 To aTb1.Rows.Count - 1
            Dim bh As Boolean = False
            ' A row with only quanxian is checked against the current subject. A row with only
            ' zhangtaoquanxian is checked against 账套管理员权限设定. A row with both needs both checks to
            ' pass, and a row with neither stays hidden.
            If aTb1.Rows(i)("quanxian").ToString <> "" And aTb1.Rows(i)("zhangtaoquanxian").ToString = "" Then
                If bybh.qx权限单个(aTb1.Rows(i)("quanxian").ToString, gllei.gShezhi公设置.G_ZhuTi) = True Then bh = True
            ElseIf aTb1.Rows(i)("zhangtaoquanxian").ToString <> "" And aTb1.Rows(i)("quanxian").ToString = "" Then
                If bybh.qx权限单个(aTb1.Rows(i)("zhangtaoquanxian").ToString, "账套管理员权限设定") = True Then bh = True
            ElseIf aTb1.Rows(i)("quanxian").ToString <> "" And aTb1.Rows(i)("zhangtaoquanxian").ToString <> "" Then


                If bybh.qx权限单个(aTb1.Rows(i)("zhangtaoquanxian").ToString, "账套管理员权限设定") = True And bybh.qx权限单个(aTb1.Rows(i)("quanxian").ToString, gllei.gShezhi公设置.G_ZhuTi) = True Then bh = True

            End If
            ' 所有用户可见 makes the row visible whatever the checks above returned.
            If aTb1.Rows(i)("zhangtaoquanxian").ToString = "所有用户可见" Then bh = True
            If bh = False Then
                ' A hidden row's code is blanked only when MoJi returns True for it under the same
                ' level widths that bianmatotree is given below.
                If bianma类.MoJi(aTb1.Rows(i)("bianhao").ToString, aTb1, "bianhao", "2,2,2,2") = True Then aTb1.Rows(i)("bianhao") = ""
            End If
            ' 公共版隐藏 rows are blanked whenever G_GongGongOrKaifa is "1", which start-up sets before
            ' saving the settings.
            If aTb1.Rows(i)("zhangtaoquanxian").ToString = "公共版隐藏" Then
                If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
                    aTb1.Rows(i)("bianhao") = ""
                End If
            End If
        Next
        ' The width string and the depth must agree with the MoJi call: 2,2,2,2 with 4 here, and
        ' 2,2,2,2,2 with 5 in the business tree.
        bianma类.bianmatotree(bxform.TreeView1, aTb1, "bianhao", "name", "2,2,2,2", 4, "bianhao,zhixingbianhao,shuming")
        bJianKong.getTV(bxform.TreeView1)
        bJianKong.DelKongQianText()
    End Sub
    ''' <summary>
    ''' Builds TreeView2 from the 业务管理 commands with the same visibility rules, using five code
    ''' levels. It then loads the two notice text boxes and the user's messages.
    ''' </summary>
    Sub W写业务命令树()
        Dim aTb1 As New DataTable
        Dim bianma类 As New gl.BianMaGuiZeJianCha
        Dim bJianKong As New gl.KongJian

        bxform.TreeView2.Nodes.Clear()


        aTb1 = gllei.GetDataTable("select * from mingling where zhu='业务管理' and jiemian='主界面'  order by bianhao")
        Dim i As Integer
        For i = 0 To aTb1.Rows.Count - 1
            Dim bh As Boolean = False
            If aTb1.Rows(i)("quanxian").ToString <> "" And aTb1.Rows(i)("zhangtaoquanxian").ToString = "" Then
                If byhlei.qx权限单个(aTb1.Rows(i)("quanxian").ToString, gllei.gShezhi公设置.G_ZhuTi) = True Then bh = True
            ElseIf aTb1.Rows(i)("zhangtaoquanxian").ToString <> "" And aTb1.Rows(i)("quanxian").ToString = "" Then
                If byhlei.qx权限单个(aTb1.Rows(i)("zhangtaoquanxian").ToString, "账套管理员权限设定") = True Then bh = True
            ElseIf aTb1.Rows(i)("quanxian").ToString <> "" And aTb1.Rows(i)("zhangtaoquanxian").ToString <> "" Then
                If byhlei.qx权限单个(aTb1.Rows(i)("zhangtaoquanxian").ToString, "账套管理员权限设定") = True And byhlei.qx权限单个(aTb1.Rows(i)("quanxian").ToString, gllei.gShezhi公设置.G_ZhuTi) = True Then bh = True
            Else : bh = False
            End If
            If aTb1.Rows(i)("zhangtaoquanxian").ToString = "所有用户可见" Then bh = True
            If bh = False Then
                If bianma类.MoJi(aTb1.Rows(i)("bianhao").ToString, aTb1, "bianhao", "2,2,2,2,2") = True Then aTb1.Rows(i)("bianhao") = ""
            End If
            If aTb1.Rows(i)("zhangtaoquanxian").ToString = "公共版隐藏" Then
                If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
                    aTb1.Rows(i)("bianhao") = ""
                End If
            End If
        Next
        bianma类.bianmatotree(bxform.TreeView2, aTb1, "bianhao", "name", "2,2,2,2,2", 5, "bianhao,zhixingbianhao,shuming")
        bJianKong.getTV(bxform.TreeView2)
        bJianKong.DelKongQianText()
        Dim wzTb1 As New DataTable
        ' Quotes are doubled so that account and subject names stay inside the SQL literals. AND
        ' binds before OR, so the query returns this account's row for the current subject and its
        ' 账套级 row.
        wzTb1 = gllei.GetDataTable("select zhi6,zhi4,name from ztedit where Zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and name ='" & Replace(gllei.gShezhi公设置.G_ZhuTi, "'", "''") & "' or Zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and name ='账套级'")
        If wzTb1.Rows.Count > 0 Then
            For i = 0 To wzTb1.Rows.Count - 1
                ' The 账套级 row fills TextBox1 and the subject row fills TextBox2. Each gets its
                ' text from zhi6 and its font settings from zhi4.
                If wzTb1.Rows(i)("name") = "账套级" Then
                    bxform.TextBox1.Text = wzTb1.Rows(i)("zhi6").ToString
                    setfont字体设置(bxform.TextBox1, wzTb1.Rows(i)("zhi4").ToString)
                Else
                    bxform.TextBox2.Text = wzTb1.Rows(i)("zhi6").ToString
                    setfont字体设置(bxform.TextBox2, wzTb1.Rows(i)("zhi4").ToString)
                End If

            Next
        End If
        bxform.show我的消息显示()
    End Sub
    ''' <summary>
    ''' Parses a settings string and applies colour, font family, size, style and background to the
    ''' text box. An empty parse leaves the box unchanged.
    ''' </summary>
    Private Sub setfont字体设置(ByVal T As TextBox, ByVal setstr As String)
        Dim aj As New TextSet.XMLfast类似(setstr, "|<|>|#|;", "|#>>")
        Dim fm As FontFamily
        If aj.GText <> "" Then
            ' The colour is stored as one ARGB integer. The style is an integer cast to FontStyle,
            ' so 1 means bold and 3 bold italic.
            T.ForeColor = Color.FromArgb(Int(aj.SetOrGet属性("字体设置", "颜色", True)))
            fm = New FontFamily(aj.SetOrGet属性("字体设置", "字体", True))
            T.Font = New System.Drawing.Font(fm, CSng(aj.SetOrGet属性("字体设置", "字号", True)), CType(CInt(aj.SetOrGet属性("字体设置", "字形", True)), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point)
            ' An unreadable or missing background value is ignored and the current background
            ' stays.
            Try
                T.BackColor = Color.FromArgb(Int(aj.SetOrGet属性("颜色设置", "背景", True)))
            Catch ex As Exception

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Lets the user switch subject. The picker opens when no subject is set or the user has
    ''' account-administrator rights; otherwise it opens only if the user may work with more than
    ''' one subject.
    ''' </summary>
    Private Sub ToolStripStatusLabel8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel8.Click
        Dim xzfrm As New Form核算主体选择


        Dim w对主体 As String = ""
        If gllei.gShezhi公设置.G_ZhuTi = "" Then
            xzfrm.ShowDialog()
        ElseIf byhlei.quanxian是否有权(gllei.gShezhi公设置.G_yonghu, "账套管理员", "") = True Then
            xzfrm.ShowDialog()
        Else

            ' Filled only for restricted users, so the membership check below applies only to
            ' them.
            w对主体 = byhlei.get用户可操作主体(gllei.gShezhi公设置.G_yonghu)

            If gllei.ts.ZuShu(w对主体) > 1 Then
                xzfrm.ShowDialog()
            Else
                Exit Sub
            End If
        End If

        If xzfrm.G_zt <> "" Then
            If w对主体 <> "" Then
                If gllei.ts.FindBaoHanText(w对主体, xzfrm.G_zt) = False Then
                    MsgBox("你没有权限对主体" & xzfrm.G_ztName & " 进行操作", vbInformation, "提示")
                    Exit Sub
                End If
            End If
            ' Settings are reloaded before the new subject is assigned, so the save below writes
            ' the fresh copy with only the subject changed. The per-user subject is stored and
            ' both trees are rebuilt for the new rights.
            Me.ToolStripStatusLabel8.Text = "当前核算主体：" & gllei.ts.QuKongHou空后(xzfrm.G_ztName, True)
            gllei.GetG_SheZhi得到设置()
            gllei.gShezhi公设置.G_ZhuTi = xzfrm.G_zt
            gllei.gShezhi公设置.G_ZhuTiName = gllei.ts.QuKongHou空后(xzfrm.G_ztName, True)
            gllei.gShezhi公设置.G_ZhuTiAllName = gllei.ts.QuKongHou空后(xzfrm.G_ztName, True)
            gllei.SetG_Shezhi赋值设置()
            byhlei.HSZTbid(gllei.gShezhi公设置.G_yonghu) = gllei.gShezhi公设置.G_ZhuTi
            W写命令树()
            '写业务命令树
            W写业务命令树()
        End If

    End Sub

    Private Sub 修改我的密码ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修改我的密码ToolStripMenuItem.Click
        Dim c As New frm修改密码
        c.ShowDialog()
    End Sub

    Private Sub 进入属性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 进入属性ToolStripMenuItem.Click
        Dim c As New Formjm进入界面设置
        c.ShowDialog()
    End Sub

    Private Sub 生成登入信息ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 生成登入信息ToolStripMenuItem.Click
        Dim bf As New SaveFileDialog
        bf.DefaultExt = ".txt"
        bf.Filter = "文本文件|*.txt"
        If bf.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Creates the file if it is missing; the writer below then overwrites it, since append
            ' is False.
            If Dir(bf.FileName, vbDirectory) = "" Then
                Dim ax As System.IO.FileStream
                ax = System.IO.File.Create(bf.FileName)
                ax.Close()
                ax.Dispose()
            End If
            Dim arw As New ReadAndWriteText.ReadAndWriteText
            Dim ax1 As New System.IO.StreamWriter(bf.FileName, False)
            ' A server written as "." is replaced by this machine's address, from GetIP, so the
            ' exported file names a reachable host.
            If arw.R(1, G_LuJing & "\edit.txt") = "." Then
                ax1.WriteLine(gllei.GetIP())
            Else
                ax1.WriteLine(arw.R(1, G_LuJing & "\edit.txt"))
            End If
            ax1.WriteLine(arw.R(2, G_LuJing & "\edit.txt"))
            ax1.WriteLine(arw.R(3, G_LuJing & "\edit.txt"))
            ax1.WriteLine(arw.R(4, G_LuJing & "\edit.txt"))
            ax1.WriteLine("")
            ax1.WriteLine("")
            ax1.WriteLine("")
            ax1.WriteLine("")
            ax1.WriteLine("")
            ax1.WriteLine(arw.R(10, G_LuJing & "\edit.txt"))
            ax1.Close()
            ax1.Dispose()
        End If
    End Sub

    Private Sub 备份数据库ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 备份数据库ToolStripMenuItem.Click
        Dim FOR再创 As New sqlBeiFenHuiFu
        ' The backup runs only after a Yes, and any failure is shown as a message instead of
        ' ending the program.
        If MsgBox("真的要执行备份操作吗？根据数据量大小，此操作时间也许会很长(也许半天或更长)，而且必须要在服务器电脑上操作，是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
            Try
                FOR再创.savesql()
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, "出错提示")
            End Try

        End If
    End Sub

    Private Sub 数据库还原ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数据库还原ToolStripMenuItem.Click
        Dim aFrm As New frm创建数据库
        aFrm.ShowDialog()

    End Sub

    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        ' The main window's FormClosing asks, records the logout and ends the program.
        bxform.Close()
    End Sub

    Private Sub 查看帮助ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查看帮助ToolStripMenuItem.Click
        Try

            System.Diagnostics.Process.Start(Application.StartupPath & "\help.chm")
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Information, "提示")
        End Try
    End Sub

    Private Sub 关于ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于ToolStripMenuItem.Click
        gllei.GetG_SheZhi得到设置()
        ' Mode "1" shows the registration form; any other mode shows the about text.
        If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then

            Dim Ring As New from注册
            Ring.ShowDialog()
        Else
            MsgBox("集团协同管控程序旨在利用集团公司现在网络平台及硬件，实现网上报送、查询数据之目的。如发现问题，请及时联系财务部。")
        End If


    End Sub

    ''' <summary>
    ''' Renames the about item when the help menu opens, so the label matches what the about item
    ''' will show.
    ''' </summary>
    Private Sub 帮助ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 帮助ToolStripMenuItem.Click
        gllei.GetG_SheZhi得到设置()
        If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then
            Me.关于ToolStripMenuItem.Text = "关于本程序与注册(&A)"
        End If
    End Sub

    Private Sub 窗口WToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 窗口WToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Start-up sequence: read config, set connection strings, test the connection, open the main
    ''' window, sync the clock, check the version, log in, then record the login. Any config or
    ''' connection-string error ends the program.
    ''' </summary>
    Private Sub Time数据第一次加载_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Time数据第一次加载.Tick
        ' Disabled first so the timer fires only once.
        Time数据第一次加载.Enabled = False
        G_LuJing = Application.StartupPath
        Try
            ReadFile()
        Catch ex As Exception
            MsgBox("配置信息读取出错，如果您是Win7及以上系统，请确定本程序安装的位置为非系统盘，否则请联系作者！", MsgBoxStyle.Information, "提示")
            End
        End Try

        Try

            Conn.ConnectionString = Connstr
            Conn1.ConnectionString = Connstr

        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, "服务器信息出错")
            End
        End Try


        ' gllei and connset1 must exist before ConnCS, which uses connset1 for its dialog.
        gllei = New gl.gl(False)
        connset1 = New frmConnSet
        If Connstr = "" Then
            MsgBox("系统没有得到任何配置文件信息。本程序在Win7及以上系统安装时，不可以安装在系统盘中。你可以将程序安装在D或E盘再试。", MsgBoxStyle.Exclamation, "请确定安装位置符合要求")
            End
        Else
            ' Returns only once the database can be opened, so the steps below can query it.
            ConnCS()
        End If
        Dim setB As New gl.fuzhi
        setB.Fuzhi赋值(Conn, "可见")

        BTY = New TongYong.TongYongData("")

        bIpJianShi = New JiBenXinXi.IPJianKong监控
        bxform = New KongZhi
        bxform.WindowState = FormWindowState.Maximized

        bxform.MdiParent = Me
        bxform.Show()

        ' Maximises the start window on a later tick, after the child window has been shown.
        T定时最大化.Enabled = True

        Dim JiBen连接赋值 As New JiBenXinXi.fuzhi数据库引用
        JiBen连接赋值.Fuzhi赋值(Connstr)
        Dim RF系统初始化 As New DataTable
        RF系统初始化 = gllei.GetDataTable("select * from edit where lei='系统设置'")
        If RF系统初始化.Rows.Count > 0 Then
            Dim aai As Integer
            For aai = 0 To RF系统初始化.Rows.Count - 1
                ' Only the 网络报表中数据保存规则 row is read from the 系统设置 rows; its zhi5 value becomes the
                ' report-saving rule.
                If RF系统初始化.Rows(aai)("name").ToString = "网络报表中数据保存规则" Then
                    gllei.gShezhi公设置.G_wangLuoBaoBiao报表规则设置 = RF系统初始化.Rows(aai)("zhi5").ToString
                End If

            Next


        End If


        ' Sets the first clock offset and only then starts the repeating clock timer, so the first
        ' tick already shows server time.
        G_sqlTime = gllei.GetTime()
        G_MeTime = Now
        G_TimeCha = DateDiff(DateInterval.Second, G_sqlTime, G_MeTime)
        Timer服务器时间.Enabled = True
        gllei.gShezhi公设置.G_BanBen = "1.1"


        Dim myRW As New ReadAndWriteText.ReadAndWriteText
        Dim aaW As String = myRW.R(10, G_LuJing & "\edit.txt")


        If aaW <> gllei.R("自动更新程序", "最新号", "zhi1") Then
            Try
                System.Diagnostics.Process.Start(IO.Path.Combine(Application.StartupPath, "updatenew.exe"))
                End
            Catch ex As Exception
                MsgBox("没有找到更新程序,请重装系统或与管理员联系！", MsgBoxStyle.Information, "提示")
                End
            End Try
        End If


        gllei.gShezhi公设置.G_GongGongOrKaifa = ""
        gllei.gShezhi公设置.G_GongGongOrKaifa = "1"

        Dim XY As Integer
        Try
            XY = Val(myRW.R(12, G_LuJing & "\edit.txt"))
        Catch ex As Exception
            XY = 0
        End Try
        If XY < 0 Then
            Try
                System.Diagnostics.Process.Start(Application.StartupPath & "\更新图片副本.jpg")

            Catch ex As Exception
                MsgBox("没有找到文件，不能看到新特性提示。", MsgBoxStyle.Information, "提示")
            End Try
            myRW.W(12, Str(XY + 1), G_LuJing & "\edit.txt")
        End If

        ' The shared lookup tables and the default account are loaded and saved before the login
        ' dialog, which can rely on them.
        gllei.G_TongYong通用表.gSJ所有对应数据 = BTY.GetTab("", Nothing)
        gllei.SetG_TongYong赋值通用表()

        ztlei = New JiBenXinXi.ZhangTaoLei

        gllei.gShezhi公设置.moren默认账套 = ztlei.morenzhangtao

        gllei.SetG_Shezhi赋值设置()

        Dim a As New dengLu

        a.ShowDialog()
        a.Dispose()
        ' Only a completed login loads the user's details and opens the preferred screen.
        If G_ShuaXinXX = True Then
            gllei.GetG_SheZhi得到设置()
            w写登入信息()
            Select Case gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面
                Case ""
                    bxform.Visible = True
                Case "主界面"
                    bxform.Visible = True
                Case "我的报表"
                    bxform.Show功能("0503")
                Case "查询"
                    ChaXueFrm = New 集团协同管控.frmchaxue查询
                    ChaXueFrm.MdiParent = Me
                    ChaXueFrm.WindowState = FormWindowState.Maximized
                    ChaXueFrm.Show()
            End Select
        End If


        ' Called even when the login dialog was closed without logging in.
        DengLuHou登录后()

        ' Makes the first online record follow on the fifth clock tick after login instead of
        ' after a full cycle.
        G_XiTongSetTimeip = 597

    End Sub

    ''' <summary>What the start-up login and 注销's login share, for the user just logged in.</summary>
    Private Sub DengLuHou登录后()
        ' Only the user named exactly admin sees the backup and restore menu items.
        If gllei.gShezhi公设置.G_yonghu = "admin" Then
            Me.备份数据库ToolStripMenuItem.Visible = True
            Me.数据库还原ToolStripMenuItem.Visible = True
        Else
            Me.备份数据库ToolStripMenuItem.Visible = False
            Me.数据库还原ToolStripMenuItem.Visible = False
        End If

        ' Starts the login-history row using server time, computed as local time minus the clock
        ' offset.
        bIpJianShi.RLiShi历史写开始(gllei.GetIP(), Now.AddSeconds(-G_TimeCha), gllei.gShezhi公设置.G_BanBen, gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_zhangTaoName, gllei.gShezhi公设置.G_yonghu, "", gllei.gShezhi公设置.G_YongHuName, gllei.gShezhi公设置.G_ZhuTi, gllei.gShezhi公设置.G_ZhuTiName, gllei.GetIPName, "应用了新的用户名", "")
    End Sub
End Class
