''' <summary>
''' 消息
''' </summary>
''' <remarks></remarks>
Public Class XiaoXi
    ''' <summary>
    ''' Shared helper object that supplies the account (G_zhangTao), current user (G_yonghu), server
    ''' time, text utilities and SQL access used by every method here.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Attachment window. New binds it to the first Bid, and FaSong rebinds its file set to the
    ''' next Bid after each send, so uploads always follow the message being composed.
    ''' </summary>
    Dim bWenJian As gl.filesave文件系统窗体
    ''' <summary>
    ''' Bid of the message being composed. It is set in New, redrawn on a clash or after each send
    ''' in FaSong, and used by Del文件.
    ''' </summary>
    Dim BBid As String
    ''' <summary>
    ''' Property-text parser shared by FaSong and get属性. Each of them overwrites GText before
    ''' reading or writing, so no state carries over between calls.
    ''' </summary>
    Dim btset As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Dim bgset As New SetGrid.SetGrid
    Dim byhlei As New YongHu("")
    ''' <summary>
    ''' Returns an error text on rejection; otherwise it returns whatever s.update() returns. The
    ''' recipient-count limit is checked before the blank check, so a blank list still passes the
    ''' first test.
    ''' </summary>
    Public Function FaSong发送(ByVal jinShou接收人id As String, ByVal biaoti标题 As String, ByVal NeiRong内容 As String, ByVal px排序 As Integer, ByVal save保存于发件箱 As Boolean, Optional ByVal texing属性配置 As String = "") As String
        biaoti标题 = Trim(biaoti标题)
        If gllei.ts.ZuShu(jinShou接收人id) > 200 Then Return "接收人数量不可以大于200人。"
        If Trim(jinShou接收人id) = "" Then Return "没有指定接收人"
        If biaoti标题 = "" Then Return "请为消息指定一个标题！"
        Dim dqtime As Date
        dqtime = gllei.GetTime
        Dim ds As New DataTable
        ' Loads the whole user table once so that the recipient ids can be turned into names
        ' without a lookup per id.
        ds = byhlei.GetAllYongHu(gllei.gShezhi公设置.G_zhangTao)
        Dim s As New gl.shuju数据控制

        ' A Bid that another message already holds is drawn anew once; a second clash stops the
        ' send.
        s.Begin("XiaoXi", "Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & BBid & "'")
        If s.Count > 0 Then
            ' If the redrawn Bid also clashes, the send stops and BBid keeps the redrawn value for
            ' the next attempt.
            BBid = gllei.ts.GetRnd生成随机字符(Now, 6, 0, "")
            s.Begin("XiaoXi", "Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & BBid & "'")
            If s.Count > 0 Then
                Return "不明原因发生错误，这种情况的发生机率等于中500万。请保存消息内容，而后关闭本消息窗口重新打开。"
            End If
        End If

        s.row("Zhangtao") = gllei.gShezhi公设置.G_zhangTao
        ' Jieshouren and Openok both start as the full recipient list. del接收用户删除 later shrinks
        ' Jieshouren one reader at a time, and show我的消息 checks Openok for the viewer.
        s.row("Jieshouren") = jinShou接收人id
        s.row("Fasongren") = gllei.gShezhi公设置.G_yonghu
        ' YuanFasongren keeps the sender even after del发送人删除 blanks Fasongren. get属性 checks
        ' permission against this column.
        s.row("YuanFasongren") = gllei.gShezhi公设置.G_yonghu
        s.row("Paixu") = CStr(px排序)
        s.row("shijian") = gllei.ts.DateToZhengChang得到正常日期(dqtime, "g")
        s.row("biaoti") = biaoti标题
        s.row("neirong") = NeiRong内容
        s.row("Bid") = BBid
        ' SaveForfajian is filled only for an outbox copy. When it stays empty, the last
        ' recipient's delete removes the message completely.
        If save保存于发件箱 Then
            s.row("SaveForfajian") = gllei.gShezhi公设置.G_yonghu
        End If
        ' The caller's property text is loaded first, then the original recipients and sender are
        ' written into it, so get属性 can report them after later edits to Jieshouren or Fasongren.
        btset.GText = texing属性配置
        btset.SetOrGet属性("原始信息", "最开始的接收人", True) = jinShou接收人id
        btset.SetOrGet属性("原始信息", "最开始的发送人", True) = gllei.gShezhi公设置.G_yonghu
        s.row("shuxing") = btset.GText
        '统计文件数量
        s.row("Wenjiandaxiao") = CStr(bWenJian.bxfilelei.Get计算文件数量(""))
        s.row("Openok") = jinShou接收人id
        s.row("jieshourenName") = byhlei.Get串bid名称_fortab(jinShou接收人id, ds)
        Dim r As String = s.update()
        ' A later send from this instance is a new message: it gets a fresh Bid, and the attachment
        ' window files its uploads under that Bid.
        BBid = gllei.ts.GetRnd生成随机字符(Now, 6, 0, "")
        bWenJian.bxfilelei.xitong = BBid
        Return r
    End Function
    ''' <summary>
    ''' Grid row 0 is the header and column 0 holds the Bid in its Tag. Without checkboxes, columns
    ''' 1 to 4 are status icon, title, time and sender; with checkboxes, everything shifts right by
    ''' one column.
    ''' </summary>
    Sub show我的消息(ByVal g As FlexCell.Grid, ByVal bxme As String, Optional ByVal jia加复选 As Boolean = False)
        g.Locked = True
        Dim ds As New DataTable
        ds = GetMe发送给我的消息(bxme)

        g.Column(0).Visible = False
        g.Row(0).Visible = False
        If ds.Rows.Count > 0 Then
            g.AutoRedraw = False
            If Not jia加复选 Then
                bgset.setGeShi("状态,主题,时间,发送人", "", g, False)
                g.Cols = 5
            Else
                bgset.setGeShi("选择,状态,主题,时间,发送人", "", g, False)
                bgset.Celltype("选择", g) = FlexCell.CellTypeEnum.CheckBox
                g.Cols = 6
            End If
            Dim mypic As New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("JiBenXinXi.SharingOpenMailFolder.ico"))
            g.Images.Add(mypic, "Clols")

            mypic = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("JiBenXinXi.GoToMail.ico"))
            g.Images.Add(mypic, "open")

            ' Adds the 用户名 column, resolved from YuanFasongren, which the sender cells below read.
            ds = byhlei.add增加用户名与id于表中(ds, "YuanFasongren")

            ' One header row plus one row per message; for 3 messages this gives Rows = 4 and data
            ' rows 1 to 3.
            g.Rows = ds.Rows.Count + 1

            For iii As Integer = 1 To g.Rows - 1
                If Not jia加复选 Then
                    g.Cell(iii, 2).CellType = FlexCell.CellTypeEnum.Label
                    g.Cell(iii, 2).Text = CStr(ds.Rows(iii - 1).Item("biaoti").ToString)
                    g.Cell(iii, 3).Text = CStr(ds.Rows(iii - 1).Item("shijian").ToString)
                    g.Cell(iii, 4).Text = CStr(ds.Rows(iii - 1).Item("用户名").ToString)

                    ' The "Clols" icon is shown when the viewer's id is found in Openok, and
                    ' "open" otherwise.
                    If gllei.ts.YouOrWu有无此字符(CStr(ds.Rows(iii - 1).Item("Openok").ToString), bxme) Then
                        g.Cell(iii, 1).SetImage("Clols")

                    Else
                        g.Cell(iii, 1).SetImage("open")
                    End If

                Else
                    g.Cell(iii, 1).Text = ""
                    g.Cell(iii, 2).CellType = FlexCell.CellTypeEnum.TextBox
                    g.Cell(iii, 3).CellType = FlexCell.CellTypeEnum.Label
                    g.Cell(iii, 3).Text = CStr(ds.Rows(iii - 1).Item("biaoti").ToString)
                    g.Cell(iii, 4).Text = CStr(ds.Rows(iii - 1).Item("shijian").ToString)
                    g.Cell(iii, 5).Text = CStr(ds.Rows(iii - 1).Item("用户名").ToString)
                    If gllei.ts.YouOrWu有无此字符(CStr(ds.Rows(iii - 1).Item("Openok").ToString), bxme) Then
                        g.Cell(iii, 2).SetImage("Clols")

                    Else
                        g.Cell(iii, 2).SetImage("open")
                    End If
                End If
                g.Cell(iii, 0).Tag = CStr(ds.Rows(iii - 1).Item("bid").ToString)
            Next
            If jia加复选 Then
                g.Row(0).Visible = True
                g.Column(0).Visible = True
            End If
            ' Adds a trailing blank row before autofit. The checkbox layout removes it again
            ' below, leaving only the header and the data rows.
            g.Rows = g.Rows + 1
            bgset.AutoFit自动调整列宽(g)
            If Not jia加复选 Then
                g.Column(1).Width = 18
                ' The title column takes the grid width minus 300, overriding the autofit width.
                g.Column(2).Width = CShort(g.Width - 300)
            Else
                g.Column(1).Width = 25
                g.Column(2).Width = 18
                g.Column(3).Width = CShort(g.Width - 300)
                g.Rows = g.Rows - 1
                g.Locked = False
                g.Column(2).Locked = True
                g.Column(3).Locked = True
                g.Column(4).Locked = True
                g.Column(5).Locked = True
            End If
            g.AutoRedraw = True

            g.Refresh()
        Else
            ' An empty result leaves only the header row; the column layout from any earlier call
            ' is kept.
            g.Rows = 1
        End If
    End Sub
    ''' <summary>
    ''' Attachments go first. If their deletion returns text, that text is returned and the message
    ''' row stays. An empty return means both were removed.
    ''' </summary>
    Public Function del消息真删除(ByVal bxbid As String) As String
        Dim r As String = ""
        If bxbid = "" Then Return "消息id无效"
        Dim ftem As New gl.FileSet文件控制(gllei.gShezhi公设置.G_zhangTao, "", "", "消息中的附件", bxbid, "")
        Dim nm As String
        nm = ftem.DelRow删("", bxbid)
        If nm <> "" Then Return nm
        gllei.SQLdel("delete XiaoXi where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & Replace(bxbid, "'", "''") & "'")
        Return r
    End Function
    ''' <summary>
    ''' Removes the current user from Jieshouren. If the list becomes blank and there is no outbox
    ''' copy, the whole message is deleted. If there is an outbox copy, the row stays with a blank
    ''' list, and a later del发送人删除 then deletes it fully.
    ''' </summary>
    Public Function del接收用户删除(ByVal bxbid As String) As String
        Dim r As String = ""
        If bxbid = "" Then Return "消息id无效"
        Dim ds As New gl.shuju数据控制
        ds.Begin("xiaoxi", "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & Replace(bxbid, "'", "''") & "'")
        If ds.Count = 0 Then Return "要删除的消息已不存在。"
        Dim r收信人 As String
        r收信人 = ds.row("Jieshouren")
        ' A list that is already blank means this user was removed earlier.
        If Trim(r收信人) = "" Then Return "你已看不到此消息"
        r收信人 = gllei.ts.DelText(r收信人, gllei.gShezhi公设置.G_yonghu)
        If Trim(r收信人) = "" Then
            If ds.row("SaveForfajian") = "" Then
                Return del消息真删除(bxbid)
            End If
        End If
        ds.row("Jieshouren") = r收信人
        ds.update()
        Return r
    End Function
    ''' <summary>
    ''' With no recipients left, the message is deleted outright. Otherwise only Fasongren is
    ''' blanked, which drops the row from GetMe我发送的消息 while recipients still see it. The text from
    ''' update is returned.
    ''' </summary>
    Public Function del发送人删除(ByVal bxbid As String) As String
        Dim r As String = ""
        If bxbid = "" Then Return "消息id无效"
        Dim ds As New gl.shuju数据控制
        ds.Begin("xiaoxi", "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & Replace(bxbid, "'", "''") & "'")
        If ds.Count = 0 Then Return "要删除的消息已不存在。"
        Dim strjieshou As String
        strjieshou = ds.row("Jieshouren")
        If strjieshou = "" Then
            Return del消息真删除(bxbid)
        End If
        ds.row("Fasongren") = ""
        Return ds.update
    End Function

    ''' <summary>
    ''' An empty bxme means the current user. A shu显示数 of 0 or less returns every match; a positive
    ''' value limits the result to that many rows. Rows are sorted by Paixu, then newest id first.
    ''' </summary>
    Public Function GetMe发送给我的消息(Optional ByVal bxme As String = "", Optional ByVal shu显示数 As Integer = 0) As DataTable
        If bxme = "" Then bxme = gllei.gShezhi公设置.G_yonghu
        ' Doubling single quotes keeps an id containing ' inside its SQL literal.
        bxme = Replace(bxme, "'", "''")
        Dim s1 As String
        s1 = ""
        If shu显示数 > 0 Then

            s1 = " top " & shu显示数.ToString
        End If
        ' AND binds tighter than OR, so each branch repeats the account filter. The id must be the
        ' whole list, or a whole comma-delimited entry first, inside or last; for "a,b,c", "b"
        ' matches the middle form, and "u1" does not match "u12".
        Return gllei.GetDataTable("select " & s1 & " * from xiaoxi where  zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Jieshouren='" & bxme & "' or  zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Jieshouren like '" & bxme & ",%' or  zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Jieshouren like '%," & bxme & ",%' or  zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Jieshouren like '%," & bxme & "' order by Paixu,id desc ")
    End Function

    ''' <summary>
    ''' Always uses the checkbox layout: column 1 is the checkbox, then title, send time and the
    ''' recipient names stored at send time. The grid is reset to the header row even when no rows
    ''' come back.
    ''' </summary>
    Public Sub show我发送的消息toGrid(ByVal g As FlexCell.Grid)
        g.AutoRedraw = False
        g.Rows = 1
        g.Cols = 5
        bgset.setGeShi("选择,主题,发送时间,接收人", "", g, False)
        bgset.Celltype("选择", g) = FlexCell.CellTypeEnum.CheckBox
        Dim ds As New DataTable
        ds = GetMe我发送的消息("")

        If ds.Rows.Count > 0 Then
            g.Rows = ds.Rows.Count + 1

            For iii As Integer = 1 To g.Rows - 1
                g.Cell(iii, 3).CellType = FlexCell.CellTypeEnum.TextBox
                g.Cell(iii, 2).Text = CStr(ds.Rows(iii - 1).Item("biaoti").ToString)
                ' shijian is stored as text at send time, so CDate parses it back under the
                ' current culture before reformatting.
                g.Cell(iii, 3).Text = gllei.ts.DateToZhengChang得到正常日期(CDate(ds.Rows(iii - 1).Item("shijian").ToString), " y")
                g.Cell(iii, 4).Text = CStr(ds.Rows(iii - 1).Item("jieshourenName").ToString)
                g.Cell(iii, 0).Tag = CStr(ds.Rows(iii - 1).Item("bid").ToString)
                g.Cell(iii, 2).CellType = FlexCell.CellTypeEnum.Label
            Next
        End If
        bgset.AutoFit自动调整列宽(g)
        g.Locked = False
        g.Column(2).Locked = True
        g.Column(3).Locked = True
        g.Column(4).Locked = True
        g.AutoRedraw = True
        g.Refresh()
    End Sub

    ''' <summary>
    ''' Filters on Fasongren, so messages the sender has deleted through del发送人删除 drop out, newest
    ''' first.
    ''' </summary>
    Public Function GetMe我发送的消息(Optional ByVal bxme As String = "") As DataTable
        If bxme = "" Then bxme = gllei.gShezhi公设置.G_yonghu
        bxme = Replace(bxme, "'", "''")
        Return gllei.GetDataTable("select * from xiaoxi where  zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Fasongren='" & bxme & "' order by id desc")
    End Function
    ''' <summary>
    ''' Errors and the result share the same string return. When qx权限限制 is True, only admin or the
    ''' original sender passes.
    ''' </summary>
    Public Function get属性(ByVal bxbid As String, ByVal qx权限限制 As Boolean) As String
        If bxbid = "" Then Return "没有指定有效的内容"
        Dim s As New gl.shuju数据控制
        s.Begin("xiaoxi", "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Bid='" & Replace(bxbid, "'", "''") & "'")
        If s.Count = 0 Then Return "消息内容不存在"
        If qx权限限制 Then
            If gllei.gShezhi公设置.G_yonghu <> "admin" Then
                If s.row("YuanFasongren") <> gllei.gShezhi公设置.G_yonghu Then
                    Return "你无权查看消息属性。"
                End If
            End If
        End If
        Dim rs As String
        rs = s.row("shuxing")
        If rs = "" Then Return "属性没有信息"
        btset.GText = rs
        Dim dstable As New DataTable
        dstable = byhlei.GetAllYongHu(gllei.gShezhi公设置.G_zhangTao)
        ' Names are resolved from the full user table. Each block is followed by two H回车 breaks.
        Return "接收人：" & byhlei.Get串bid名称_fortab(btset.SetOrGet属性("原始信息", "最开始的接收人", True), dstable) & gllei.ts.H回车 & _
        gllei.ts.H回车 & "发送人：" & byhlei.Get串bid名称_fortab(btset.SetOrGet属性("原始信息", "最开始的发送人", True), dstable) & gllei.ts.H回车 & _
        gllei.ts.H回车
    End Function
    ''' <summary>
    ''' Draws the first Bid and opens the attachment window bound to it. Both limits are set to
    ''' 1024*1024 = 1,048,576.
    ''' </summary>
    Public Sub New()
        BBid = gllei.ts.GetRnd生成随机字符(Now, 6, 0, "")
        bWenJian = New gl.filesave文件系统窗体(gllei.gShezhi公设置.G_zhangTao, "", "", "消息中的附件", BBid, "", False)
        bWenJian.bxfilelei.Max文件上限 = 1024 * 1024
        bWenJian.bxfilelei.Max系统上限 = 1024 * 1024
    End Sub
    ''' <summary>
    ''' Opens the window writable. No value is assigned, so the function returns Nothing.
    ''' </summary>
    Function updatafile文件() As String
        bWenJian.bonly只读 = False
        bWenJian.Text = "消息附件上传"
        bWenJian.ShowDialog()
    End Function
    ''' <summary>
    ''' Opens the window read-only. With no declared type it returns an Object, which is Nothing.
    ''' </summary>
    Function DownFile下载()
        bWenJian.bonly只读 = True
        bWenJian.Text = "消息附件下载"
        bWenJian.ShowDialog()
    End Function
    Public Sub Del文件()
        ' After a send, BBid already holds the next message's Bid, so this clears attachments
        ' staged for that new message.
        bWenJian.bxfilelei.DelRow删("", BBid)
    End Sub
    ''' <summary>
    ''' An empty bbid does nothing. With show相关 False, Grid1 is shrunk to height 1 and hidden
    ''' together with Label3 before the dialog opens.
    ''' </summary>
    Public Sub readXiaoXi读消息(ByVal bbid As String, Optional ByVal show相关 As Boolean = True)
        If bbid <> "" Then
            Dim agr As New XiaoXiShow3(bbid)
            If Not show相关 Then
                agr.Grid1.Height = 1
                agr.Grid1.Visible = False
                agr.Label3.Visible = False
            End If
            agr.ShowDialog()
        End If
    End Sub
End Class
