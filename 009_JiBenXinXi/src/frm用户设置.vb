Imports gl
Imports TextSet
Imports SetGrid
Imports System.Data
Imports FlexCell


''' <summary>
''' User maintenance: Grid1 lists users, Grid2 holds per-entity permissions and Grid4 account-set
''' permissions, and both grids are stored together in the Quanxian text through setGrid写入读取权限;
''' bxjlzhi decides whether Button2 adds or edits.
''' </summary>
Public Class frm用户设置
    ''' <summary>
    ''' Declared WithEvents so that TagEdit fires when the entity bound to TextBox4 changes.
    ''' </summary>
    Private WithEvents ztlei As New zhuTilei核算主体类 '主体类
    Dim byhlei As New YongHu("") '用户类
    ''' <summary>
    ''' Starts as Nothing, which VB compares equal to "", so the form opens in add mode; Button5
    ''' sets it from the selected row and Button2 sets it to the new bid after an add.
    ''' </summary>
    Dim bxjlzhi As String '被修改的用户tg
    Dim gllei As New gl.gl(True)
    Dim passlei As New PassWordzh2
    Dim bgset As New SetGrid.SetGrid()
    ''' <summary>
    ''' Passed as the base text when Grid2 is written back, so permissions stored for other entities
    ''' are kept; Button7 clears it.
    ''' </summary>
    Dim BYuanQuan原权限 As String = "" '现用户权限，修改时必须，修改时用不允许直接修改，修改主体要相应变化

    Private Sub frm用户设置_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '如果有读写权限  才可以直接更改修改用户主体
        If byhlei.qx权限单个("主体管理员", gllei.gShezhi公设置.G_ZhuTi) = True And byhlei.qx权限单个("账套管理员", "") = False Then
            TextBox4.Enabled = True
            TextBox1.Enabled = True
        End If

        ' It becomes False only for users who are neither admin nor account-set administrators;
        ' for them CheckBox1 is hidden and Grid4 is locked further down.
        Dim quanxianRead As Boolean '只是是否显示帐套内权限，主体内权限也是可修改的
        quanxianRead = True
        If gllei.gShezhi公设置.G_yonghu = "admin" Then
            Grid4.Visible = True
        ElseIf byhlei.qx权限单个("账套管理员", "") = True Then
            Grid4.Visible = True
        Else
            CheckBox1.Visible = False
            Grid4.Visible = True
            quanxianRead = False


        End If


        byhlei.bzt = gllei.gShezhi公设置.G_zhangTao
        ' showgrid and every permission check read the entity from TextBox4.Tag through GetTagZhi,
        ' so the binding and the display of the current entity come before showgrid.
        ztlei.Set控件(TextBox4, Button1) '先给主体绑定控件 必选 无先后顺序
        ztlei.tylei.Text直接显示已绑定信息(gllei.gShezhi公设置.G_ZhuTi, True)
        showgrid()

        ' Grid4's rows exist only once this table is built, so the locking loop below has to come
        ' after it.
        byhlei.SetGrid主体级空权限表生成(Grid2)
        byhlei.SetGrid账套级空权限表生成(Grid4)

        If quanxianRead = False Then

            ' Row 0 is the header, so rows 1 to Rows-1 are locked; the second loop unlocks the two
            ' report rows again, matched on the text in column 2.
            For i As Integer = 1 To Grid4.Rows - 1
                Grid4.Row(i).Locked = True
            Next '如果没有访问权限   除帐套级设置  将账套内权限全部锁定


            For i As Integer = 1 To Grid4.Rows - 1
                If Grid4.Cell(i, 2).Text = "我的报表维护" Or Grid4.Cell(i, 2).Text = "打开报表体系" Then
                    Grid4.Row(i).Locked = False
                End If
            Next '如果没有访问权限   除帐套级我的报表维护中修改用户自己的数据


        End If

    End Sub
    Private Sub showgrid()
        Dim dt As DataTable
        dt = New DataTable
        ' Ticked lists only the users of the entity in TextBox4.Tag, unticked lists all users; the
        ' check below then cuts the grid to its header row when no entity is chosen.
        If CheckBox1.Checked = True Then
            dt = byhlei.Show包含账套的名(byhlei.tylei.GetTagZhi(TextBox4.Tag, 1), "")

        Else
            dt = byhlei.Show包含账套的名("", "")

        End If
        If byhlei.tylei.GetTagZhi(TextBox4.Tag, 1) = "" And CheckBox1.Checked = True Then '如果显示主体所有   并且没有选主体的话  不显示。
            Grid1.Rows = 1
            Return
        End If

        Grid1.AutoRedraw = False
        ' Column 0 is hidden; Button5 and Button6 read the user key from the Tag of that column's
        ' cell.
        Grid1.Cols = 4
        Grid1.Column(0).Visible = False


        bgset.setGeShi("用户id,用户名,默认主体", "", Grid1, True)
        ' One header row plus one row per user; AutoRedraw stays off while filling and is restored
        ' at the end.
        Grid1.Rows = dt.Rows.Count + 1
        bgset.DataToGridcol(dt, "用户id,用户名,默认主体", "用户id,用户名称,默认主体", Grid1, 0, 1, "用户bid", 0, True)
        Grid1.Locked = True
        Grid1.SelectionMode = 1

        bgset.AutoFit自动调整列宽(Grid1)
        Grid1.AutoRedraw = True
        Grid1.Refresh()


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The entity must be chosen and the user must administer it; Button5, Button6 and Button7
        ' begin with the same two checks.
        If byhlei.tylei.GetTagZhi(TextBox4.Tag, 1) = "" Then '主体判断
            MsgBox("没有指定有效主体", MsgBoxStyle.Information, "提示")
            Return
        End If
        If byhlei.qx权限单个("主体管理员", byhlei.tylei.GetTagZhi(TextBox4.Tag, 1)) = False Then
            MsgBox("你没有权限进行操作！", MsgBoxStyle.Information, "提示")
            Return

        End If


        Dim bid As String
        If bxjlzhi = "" Then
            '增加时判断用户版本  更改用户人数 
            gllei.GetG_SheZhi得到设置()
            ' The user limit applies only when G_GongGongOrKaifa is "1", and only to adds.
            If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then

                Dim syrenshu As Integer
                syrenshu = 0
                ' Maps the edition to a maximum user count. An edition not listed leaves 0, which
                ' blocks every add; with 银牌版 and 20 users already present, 20 <= 20 refuses the
                ' new one.
                Select Case gllei.gShezhi公设置.G_bb版本ForGongGong
                    Case gl.gl.BanBen版本说明.标准版
                        syrenshu = 3
                    Case gl.gl.BanBen版本说明.未验证试用版
                        syrenshu = 3
                    Case gl.gl.BanBen版本说明.试用版
                        syrenshu = 6
                    Case gl.gl.BanBen版本说明.银牌版
                        syrenshu = 20
                    Case gl.gl.BanBen版本说明.金牌版
                        syrenshu = 50
                    Case gl.gl.BanBen版本说明.无限制版
                        syrenshu = 100000
                End Select
                If syrenshu <= byhlei.GetYongHuCount Then
                    Dim s As String
                    s = "当前版本最多支持用户数量为:" + syrenshu.ToString + "人。"
                    If gllei.gShezhi公设置.G_bb版本ForGongGong = gl.gl.BanBen版本说明.未验证试用版 Then
                        s = s + "您需要对此版本进行重新验证。请在为了注册程序而生成注册码的电脑上（一般为服务器），打开本程序，点击帮助-关于，再点击验证即可。"
                    Else
                        s = s + "如需要增加更多用户，需要进行注册本程序增加可支持人数！"
                    End If

                    MsgBox(s, MsgBoxStyle.Information, "提示")
                    Return
                End If

            End If

            ' Add starts a new current row; the fields below fill it in the same way for add and
            ' edit.
            byhlei.tylei.Add()

            Label7.Text = "增加"
        End If


        byhlei.tylei.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao '这里保存以前从公共数据中提取账套 同事那些更改帐套时是否更改到另一个帐套
        byhlei.tylei.GBRow("Nameid") = TextBox1.Text
        byhlei.tylei.GBRow("name") = TextBox2.Text
        ' An empty Tag falls back to the current entity; otherwise the entity id taken from the
        ' Tag is stored.
        If TextBox4.Tag = "" Then
            byhlei.tylei.GBRow("zhuti") = gllei.gShezhi公设置.G_ZhuTi
        Else
            byhlei.tylei.GBRow("zhuti") = byhlei.tylei.GetTagZhi(TextBox4.Tag, 1)

        End If

        ' The second argument must match the one Button5 passes to Pass解密, or the password shown
        ' on edit will not round-trip.
        byhlei.tylei.GBRow("Pass") = passlei.Pass加密(TextBox3.Text, 2010)
        byhlei.tylei.GBRow("Danwei") = TextBox6.Text
        ' Quanxian is blanked and then rebuilt in order: Grid2 is merged into BYuanQuan原权限 for the
        ' chosen entity, and that result is the base into which Grid4 is merged under 账套管理员权限设定.
        byhlei.tylei.GBRow("Quanxian") = ""
        byhlei.tylei.GBRow("FengCun") = ""
        byhlei.tylei.GBRow("zhiwu") = ComboBox1.Text
        byhlei.tylei.GBRow("beizhu") = TextBox7.Text
        byhlei.tylei.GBRow("shifoucaozuo") = ""
        byhlei.tylei.GBRow("gonghao") = ""
        byhlei.tylei.GBRow("Quanxian") = byhlei.setGrid写入读取权限(Grid2, byhlei.tylei.GetTagZhi(TextBox4.Tag, 1), BYuanQuan原权限)
        byhlei.tylei.GBRow("Quanxian") = byhlei.setGrid写入读取权限(Grid4, "账套管理员权限设定", byhlei.tylei.GBRow("Quanxian"))

        ' zhujima is derived from the user name through ts.PY.
        byhlei.tylei.GBRow("zhujima") = gllei.ts.PY(TextBox2.Text)

        Dim cw As String
        ' update returns error text; on failure the mode, label and list stay unchanged.
        cw = byhlei.tylei.update("")

        If cw <> "" Then
            MsgBox(cw, MsgBoxStyle.Information, "提示")
            Return
        End If

        showgrid()
        ' After an add, the new bid from zjAddBid is reopened with edit, so a second click on
        ' Button2 updates this user instead of adding another, and its Quanxian becomes the base
        ' for later merges.
        If bxjlzhi = "" Then
            bid = byhlei.tylei.bty.zjAddBid
            bxjlzhi = bid
            byhlei.tylei.edit(bxjlzhi)
            BYuanQuan原权限 = byhlei.tylei.GBRow("Quanxian")
            Label7.Text = "修改"
        Else
            bid = bxjlzhi
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        '修改
        Dim a As String
        gllei.GetG_SheZhi得到设置()

        If byhlei.tylei.GetTagZhi(TextBox4.Tag, 1) = "" Then '主体判断
            MsgBox("没有指定有效主体", MsgBoxStyle.Information, "提示")
            Return
        End If
        If byhlei.qx权限单个("主体管理员", byhlei.tylei.GetTagZhi(TextBox4.Tag, 1)) = False Then
            MsgBox("你没有权限进行操作！", MsgBoxStyle.Information, "提示")
            Return

        End If

        If gllei.gShezhi公设置.G_GongGongOrKaifa = "1" Then

            If gllei.gShezhi公设置.G_zhangTao = "20101109214432705547" Then '测试帐套不可以修改。
                MsgBox("测试账套不可以对用户名进行修改", MsgBoxStyle.Information, "提示")
                Return
            End If
        End If


        ' Row 0 is the header; a selected row replaces bxjlzhi, while with no selection the user
        ' last opened or added stays the target.
        If Grid1.Selection.FirstRow > 0 Then '如果已选择一行则修改，未选 不要反应
            bxjlzhi = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
        End If
        If bxjlzhi <> "" Then '如果选中了某用户则修改，没有则不修改
            a = byhlei.tylei.edit(bxjlzhi)
            If a = "" Then
                TextBox1.Text = byhlei.tylei.GBRow("Nameid")
                TextBox2.Text = byhlei.tylei.GBRow("name")
                TextBox3.Text = passlei.Pass解密(byhlei.tylei.GBRow("Pass"), 2010)
                TextBox6.Text = byhlei.tylei.GBRow("Danwei")
                ComboBox1.Text = byhlei.tylei.GBRow("zhiwu")
                TextBox7.Text = byhlei.tylei.GBRow("beizhu")

                Label7.Text = "修改"

                ' The user's stored entity is shown first, because Grid2 is filled for the entity
                ' read back from TextBox4.Tag.
                ztlei.tylei.Text直接显示已绑定信息(byhlei.tylei.GBRow("zhuti").ToString, True)
                ' Assigning to setGrid写入读取权限 loads the Quanxian text into the grid for that key:
                ' the entity key for Grid2 and 账套管理员权限设定 for Grid4.
                byhlei.setGrid写入读取权限(Grid2, byhlei.tylei.GetTagZhi(TextBox4.Tag, 1), "") = byhlei.tylei.GBRow("Quanxian") '主体内权限
                byhlei.setGrid写入读取权限(Grid4, "账套管理员权限设定", "") = byhlei.tylei.GBRow("Quanxian") '帐套内权限
                BYuanQuan原权限 = byhlei.tylei.GBRow("Quanxian") '提出原权限 防止修改时删除原权限

                ' CheckBox1 is locked on while a user is edited, so the list stays filtered to the
                ' entity; setting Checked can raise CheckedChanged and refresh the list, and
                ' Button7 enables the box again.
                CheckBox1.Enabled = False
                CheckBox1.Checked = True
            
            Else

                ' A failed edit clears the target, so the next Button2 would add a new user.
                bxjlzhi = ""
                MsgBox(a)

            End If
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If byhlei.tylei.GetTagZhi(TextBox4.Tag, 1) = "" Then '主体判断
            MsgBox("没有指定有效主体", MsgBoxStyle.Information, "提示")
            Return
        End If
        If byhlei.qx权限单个("主体管理员", byhlei.tylei.GetTagZhi(TextBox4.Tag, 1)) = False Then
            MsgBox("你没有权限进行操作！", MsgBoxStyle.Information, "提示")
            Return

        End If


        Label7.Text = "增加"
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""

        bxjlzhi = ""
        BYuanQuan原权限 = "" '如果增加则将权限清空  在windowstext中也要对应增加就得动作。


        Grid4.AutoRedraw = False
        ' Every permission cell in column 1 is reset to "0", skipping header row 0; redraw is
        ' paused during the loop.
        For i As Integer = 1 To Grid4.Rows - 1
            Grid4.Cell(i, 1).Text = "0"
        Next
        Grid4.AutoRedraw = True
        Grid4.Refresh()

        Grid2.AutoRedraw = False
        For i As Integer = 1 To Grid2.Rows - 1
            Grid2.Cell(i, 1).Text = "0"
        Next
        Grid2.AutoRedraw = True
        Grid2.Refresh()


        CheckBox1.Enabled = True '此时用户变更主体是无效的。只是显示字体不一样而已
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If byhlei.tylei.GetTagZhi(TextBox4.Tag, 1) = "" Then '主体判断
            MsgBox("没有指定有效主体", MsgBoxStyle.Information, "提示")
            Return
        End If
        If byhlei.qx权限单个("主体管理员", byhlei.tylei.GetTagZhi(TextBox4.Tag, 1)) = False Then
            MsgBox("你没有权限进行操作！", MsgBoxStyle.Information, "提示")
            Return

        End If


        If Grid1.Selection.FirstRow > 0 Then
            ' The prompt names the user from column 2, and del gets the key from the Tag of hidden
            ' column 0; the list is refreshed only when del returns no error.
            If MsgBox("真的要删除吗？删除用户" + Grid1.Cell(Grid1.Selection.FirstRow, 2).Text + " 后，相关数据也将不存在，是否继续？", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "提示") = MsgBoxResult.Yes Then
                Dim s As String
                s = byhlei.tylei.del(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag, False, "", False, "")
                If s <> "" Then
                    MsgBox(s, MsgBoxStyle.OkOnly, "提示")
                Else
                    showgrid()
                End If
            End If
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        showgrid()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub 输出为表格ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 输出为表格ToolStripMenuItem.Click
        ' Exports the user list as it is currently shown, filter included.
        Grid1.ExportToExcel("", False, False)
    End Sub
    ''' <summary>
    ''' Set just before the handler restores the previous entity, so the TagEdit event raised by
    ''' that restore is skipped once and bGai is reset.
    ''' </summary>
    Dim bGai As Boolean = False
    Private Sub ztlei_TagEdit(ByVal NewTag As String, ByVal oldtag As String) Handles ztlei.TagEdit
        '这时候应该是主体变化了
        If bGai = False Then


            ' Reacts only while the list is filtered by entity; a new entity that the user does
            ' not administer is refused and the old one is put back.
            If CheckBox1.Checked = True Then '如果不显示主体所有

                If byhlei.qx权限单个("主体管理员", byhlei.tylei.GetTagZhi(NewTag, 1)) = True Then


                    showgrid()
                    If bxjlzhi = "" Then


                    Else
                        '这里判断权限状况  根据主体权限更改主体内权限与帐套内权限
                        '将现在的权限提取到主体级权限中
                        Dim xj权限 As TextSet.XMLfast类似
                        Dim xd权限 As Boolean
                        xj权限 = New TextSet.XMLfast类似(BYuanQuan原权限, "||;", "<>")
                        xd权限 = False
                        For i As Integer = 1 To Grid2.Rows - 1
                            ' Any ticked entity permission counts as a selection for the old
                            ' entity.
                            If Grid2.Cell(i, 1).Text = "1" Then '只要有一个权限选中  那么全部选中的话应该是需要删除部分级，而直接提取部分级 如果只有一个未选择的话 可以不选择
                                xd权限 = True
                            End If
                        Next

                        ' With something ticked, Grid2 is merged into BYuanQuan原权限 under the old
                        ' entity id; with nothing ticked, del清除指定id removes that entity's section
                        ' from the text instead.
                        If xd权限 = True Then

                            BYuanQuan原权限 = byhlei.setGrid写入读取权限(Grid2, byhlei.tylei.GetTagZhi(oldtag, 1), BYuanQuan原权限)

                        Else
                            xj权限.GText = BYuanQuan原权限
                            If byhlei.tylei.GetTagZhi(oldtag, 1) <> "" Then
                                xj权限.del清除指定id(byhlei.tylei.GetTagZhi(oldtag, 1))
                                BYuanQuan原权限 = xj权限.GText
                            End If


                        End If
                        ' The merged text is then loaded into Grid2 for the newly chosen entity,
                        ' so permissions already stored for it show up.
                        byhlei.setGrid写入读取权限(Grid2, byhlei.tylei.GetTagZhi(TextBox4.Tag, 1), "") = BYuanQuan原权限 '主体内权限
                        '对于主体内权限原来已经有的先清空，然后再设置权限   

                    End If

                Else
                    bGai = True
                    MsgBox("你无权操作该主体", MsgBoxStyle.Information, "提示")
                    ' With an old entity it is shown again and the list refreshed; with none, the
                    ' box and list are emptied directly and bGai is reset at once, because nothing
                    ' goes back through ztlei.
                    If oldtag <> "" Then
                        ztlei.tylei.Text直接显示已绑定信息(byhlei.tylei.GetTagZhi(oldtag, 1), False)
                        showgrid()

                    Else

                        TextBox4.Text = ""
                        TextBox4.Tag = ""
                        Grid1.Rows = 1
                        bGai = False
                    End If
                End If

            End If '而且判断下主体能操作不

        Else
            bGai = False

        End If

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged
        ' Searches Grid1 for the typed text on every change.
        bgset.findGrid(Grid1, TextBox5.Text, "")
    End Sub

End Class
