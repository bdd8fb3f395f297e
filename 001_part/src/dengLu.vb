' Login window: it loads the list of account sets, checks the chosen login date against the set's
' creation date, and validates the user name and password. It then copies the session context
' (account set, date, user, rights, accounting entity and personal settings) into the shared
' settings object and closes. Shared settings are handled read-modify-write: GetG_SheZhi得到设置 loads
' them, fields are changed, and SetG_Shezhi赋值设置 stores them, so a change made without the store is
' lost. G_YiDengLu decides whether closing exits the program. An "admin" user also gets a button
' that re-checks the password and opens account-set maintenance.
Imports JiBenXinXi
Public Class dengLu
    ''' <summary>
    ''' Only slots 1 and 2 are filled, each pairing the user name and password boxes in one
    ''' direction.
    ''' </summary>
    Dim bbox(3) As gl.TextboxTOtextbox
    Dim yhlei As New YongHu("")
    Dim ztlei As New ZhangTaoLei()
    Dim gllei As New gl.gl(False)
    Dim bIpJianShi As New JiBenXinXi.IPJianKong监控()

    ''' <summary>
    ''' Until a login succeeds, End stops the whole application, so closing this form by any route
    ''' exits.
    ''' </summary>
    Private Sub dengLu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If G_YiDengLu = False Then
            End
        Else
            Me.Close()
        End If
    End Sub
    Private Sub dengLu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '防止弹出窗口
        If G_frmqidong启动显示 Is Nothing = False Then
            G_frmqidong启动显示.Close()
        End If


        bbox(1) = New gl.TextboxTOtextbox
        bbox(1).setbox(TextBox1, TextBox2)
        bbox(2) = New gl.TextboxTOtextbox
        bbox(2).setbox(TextBox2, TextBox1)
        ztlei.combangding(ComboBox1)  '2007-5-28,账套名下拉框绑定
        gllei.GetG_SheZhi得到设置()
        ' An empty stored version is replaced with "1.1" and saved back, so the title and the
        ' version check below always have a value.
        If gllei.gShezhi公设置.G_BanBen = "" Then gllei.gShezhi公设置.G_BanBen = "1.1"
        gllei.SetG_Shezhi赋值设置()
        Me.Text = "用户登录 版本:" & gllei.gShezhi公设置.G_BanBen
        ' R reads the "最新版本" entry. If its zhi1 value differs from the stored version, its zhi2
        ' value is shown as the notice text.
        If gllei.R("版本信息", "最新版本", "zhi1") <> gllei.gShezhi公设置.G_BanBen Then
            MsgBox(gllei.R("版本信息", "最新版本", "zhi2"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.ComboBox1.Text <> "" Then
            If (DateTime.Compare(ztlei.RiQi(ztlei.GetIDOrName(Me.ComboBox1.Text)), DateTimePicker1.Value)) > 0 Then
                MsgBox("指定的登陆日期不可小于建账日期!", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        End If
        quiding()
    End Sub

    Private Sub quiding()

        ' The selected set's id goes into yhlei.bzt first, so validation runs against that account
        ' set. YangZheng验证 returns an empty string on success and otherwise the message to show.
        yhlei.bzt = ztlei.getBID固定号(ComboBox1.Text)
        Dim rstr As String
        rstr = yhlei.YangZheng验证(TextBox1.Text, TextBox2.Text)
        If rstr = "" Then
            ' The settings are filled before the logged-in flag is set and the form closes.
            DengLuFiZhi()
            ' FormClosed ends the whole program while G_YiDengLu is False, so this flag decides
            ' whether closing this window exits or goes on into the program. It is set before
            ' Close, which may raise FormClosed at once.
            G_YiDengLu = True '2007-2-8

            G_ShuaXinXX = True '2007-1-25
            Me.Close()
        Else
            MsgBox(rstr, MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub DengLuFiZhi()
        Dim tempdt As DataTable
        gllei.GetG_SheZhi得到设置()
        gllei.gShezhi公设置.G_zhangTaoName = ComboBox1.Text
        gllei.gShezhi公设置.G_zhangTao = ztlei.getBID固定号(ComboBox1.Text)
        gllei.gShezhi公设置.G_nian = Year(Me.DateTimePicker1.Value)
        gllei.gShezhi公设置.G_Yue = Me.DateTimePicker1.Value.Month
        gllei.gShezhi公设置.G_ri = Me.DateTimePicker1.Value.Day


        ' The user name is matched as "admin" after trimming and lowercasing. Admin is stored in
        ' lowercase and its set becomes the default set. Any other name is mapped to its id
        ' through GetbbidForid.
        yhlei.bzt = gllei.gShezhi公设置.G_zhangTao
        '2007-6-10
        If Trim(TextBox1.Text.ToLower) = "admin" Then
            gllei.gShezhi公设置.G_yonghu = Trim(Me.TextBox1.Text).ToLower
            ztlei.morenzhangtao = ztlei.GetIDOrName(ComboBox1.Text) '2007-7-5
        Else
            gllei.gShezhi公设置.G_yonghu = yhlei.GetbbidForid(Me.TextBox1.Text)
        End If

        yhlei.bzt = gllei.gShezhi公设置.G_zhangTao

        gllei.gShezhi公设置.g_YongHu权限 = yhlei.WR(gllei.gShezhi公设置.G_yonghu, "Quanxian")
        gllei.gShezhi公设置.G_YongHuName = yhlei.GetNameforid(Me.TextBox1.Text)
        gllei.gShezhi公设置.G_ZhuTi = yhlei.HSZTbid(gllei.gShezhi公设置.G_yonghu)
        ' A user with no accounting entity who also lacks the "账套管理员" right is told to contact the
        ' administrator, and the program ends, unless the user is admin.
        If gllei.gShezhi公设置.G_ZhuTi = "" And yhlei.qx权限单个("账套管理员", "") = False Then  '2007-5-2
            If gllei.gShezhi公设置.G_yonghu.ToLower <> "admin" Then
                MsgBox("管理员没有为你指定主体，请联系管理员！", MsgBoxStyle.Information, "提示")
                End
            End If
        End If

        ' Stores the changes now, because GetG_SheZhi得到设置 below reloads the settings and would
        ' discard unsaved fields.
        gllei.SetG_Shezhi赋值设置()
        If gllei.gShezhi公设置.G_ZhuTi <> "" Then '2007-3-16添加改设置

            Dim zztlei As New zhuTilei核算主体类()
            gllei.GetG_SheZhi得到设置()
            gllei.gShezhi公设置.G_ZhuTiName = zztlei.GetName(gllei.gShezhi公设置.G_ZhuTi) '2007-3-24 添加
            gllei.gShezhi公设置.G_ZhuTiAllName = zztlei.GetAllName(gllei.gShezhi公设置.G_ZhuTi) '2007-9-12
            ' The full name falls back to the short name. An empty short name means the entity was
            ' not found, so the entity id is cleared.
            If gllei.gShezhi公设置.G_ZhuTiAllName = "" Then gllei.gShezhi公设置.G_ZhuTiAllName = gllei.gShezhi公设置.G_ZhuTiName '2007-9-12
            If gllei.gShezhi公设置.G_ZhuTiName = "" Then gllei.gShezhi公设置.G_ZhuTi = "" '代表核算主体不存在


        End If


        '个性化设置2007-1-31
        tempdt = New DataTable()
        ' Each personal-setting row is keyed by XiangMuLei, with its value in zhi1. Only three
        ' keys are used and other rows are ignored. Val turns a non-numeric row count into 0. An
        ' empty table gives 50 rows and no start screen. A Nothing table leaves the row count as
        ' it was.
        tempdt = yhlei.GetYongHu用户个性化表(gllei.gShezhi公设置.G_yonghu, "", "", "")
        gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = "" '2007-3-4
        gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = ""
        If (tempdt Is Nothing) = False Then
            If tempdt.Rows.Count > 0 Then
                For i As Integer = 0 To tempdt.Rows.Count - 1
                    If tempdt.Rows(i).Item("XiangMuLei") = "网络报表中子表显示的行数" Then
                        gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量 = Val(tempdt.Rows(i).Item("zhi1").ToString)
                    ElseIf tempdt.Rows(i).Item("XiangMuLei") = "子表打开时的执行方法" Then
                        gllei.gShezhi公设置.g_GeXing用户个性化.BiaoBiao子表打开时的执行方法 = tempdt.Rows(i).Item("zhi1").ToString '2007-3-4
                    ElseIf tempdt.Rows(i).Item("XiangMuLei") = "打开时的界面" Then
                        gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = tempdt.Rows(i).Item("zhi1").ToString
                    End If
                Next
            Else
                gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量 = 50
                gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = ""
            End If
        End If
        '个性化设置2006-12-16

        gllei.SetG_Shezhi赋值设置()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If G_YiDengLu = False Then
            ' Before any login, this writes an end-of-session history record (IP, start time,
            ' version, set, user and entity values) and then ends the program.
            bIpJianShi.RLiShiend历史写结束(gllei.GetIP, CDate(G_MeTime.ToString("yyyy-MM-dd HH:mm:ss")), gllei.gShezhi公设置.G_BanBen, _
                gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_zhangTaoName, gllei.gShezhi公设置.G_yonghu, "", _
                gllei.gShezhi公设置.G_YongHuName, gllei.gShezhi公设置.G_ZhuTi, gllei.gShezhi公设置.G_ZhuTiName, gllei.GetIPName, "", "")
            End
        Else
            ' After a login, this only clears the refresh flag and closes this window.
            G_ShuaXinXX = False '2007-1-25
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim rstr As String
        ' The check is case-insensitive but not trimmed, unlike the check in DengLuFiZhi.
        If Me.TextBox1.Text.ToLower = "admin" Then
            rstr = yhlei.YangZheng验证(TextBox1.Text, TextBox2.Text)
            If rstr = "" Then

                Dim zltF As New JiBenXinXi.ZhangTaoSheZhi()
                zltF.ShowDialog()
                ' Rebinds the list after the maintenance dialog closes, so added or renamed sets
                ' appear.
                ztlei.combangding(ComboBox1)

            Else
                MsgBox(rstr, MsgBoxStyle.Information, "提示")
            End If

        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' Button3 visibility is updated only when focus leaves the user name box.
        If TextBox1.Text.ToLower = "admin" Then
            Button3.Visible = True
        Else
            Button3.Visible = False
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged


    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Character 13 is the Enter key, so pressing Enter in the password box behaves like the
        ' login button.
        If Asc(e.KeyChar) = 13 Then
            If Me.ComboBox1.Text <> "" Then
                If (DateTime.Compare(ztlei.RiQi(ztlei.GetIDOrName(Me.ComboBox1.Text)), DateTimePicker1.Value)) > 0 Then
                    MsgBox("指定的登陆日期不可小于建账日期!", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            End If
            quiding()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.ComboBox1.Text <> "" Then
            ' DateTime.Compare returns a value above 0 when the creation date is later. For
            ' example, a set created 2007-05-01 with a login date of 2007-04-30 is rejected, while
            ' an equal date passes.
            If (DateTime.Compare(ztlei.RiQi(ztlei.GetIDOrName(Me.ComboBox1.Text)), DateTimePicker1.Value)) > 0 Then
                MsgBox("指定的登陆日期不可小于建账日期!", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        End If
        quiding()

        ' After the login attempt, this sets G_XiTongSetTimeip and reloads the settings. When
        ' G_GongGongOrKaifa is "1", it runs registration, reloads again, and warns if the free
        ' version is now in effect.
        G_XiTongSetTimeip = 595
        gllei.GetG_SheZhi得到设置()
        If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then '公共
            zhuce注册代码.zhuce注册()
            gllei.GetG_SheZhi得到设置()
            If gllei.gShezhi公设置.G_bb版本ForGongGong = gl.gl.BanBen版本说明.ban免费版 Then
                MsgBox("您的验证日期已失效，请用您注册时生成机器码的电脑（一般使用服务器）打开本程序，在帮助->关于中，点击""验证""以增加有效期。")
            End If
        End If
    End Sub
End Class
