' Lets the user pick one or more user records and hands back their Bid values in GYongHuBid when
' the dialog closes. The constructor sets the search text, the subject filter and single or multi
' selection. Load lays out the controls and calls meshow, which fills Grid1 with users of the
' current ledger filtered by subject. On its first run only, meshow also fills Grid3 with users
' matching the search text, and it fills Grid2 with the current user's colleagues through
' bYongHugx. Changing the subject picker reruns meshow, and every pick or colleague action reads
' the Bid from the Tag of a row's column 0.
Imports gl

Public Class frm选择用户
    ''' <summary>
    ''' Search text from the constructor; meshow uses it only on its first run, while bqidong is
    ''' still False.
    ''' </summary>
    Dim bFindText As String
    ''' <summary>
    ''' Subject filter: "全部" means no subject filter, and empty means the configured default subject
    ''' G_ZhuTi.
    ''' </summary>
    Dim b显示用户主体 As String '要显示的用户主体
    Dim b显示的选项卡 As String

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

    Private Sub frm选择用户_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sizing runs before meshow fills the grids, so rows are loaded into grids that already
        ' have their final size.
        frm选择用户_Resize(sender, e)
        meshow()
        ' Runs after meshow because the setGeShi calls inside meshow are what set up these named
        ' column headers.
        bgset.ColLocked("用户id,用户名称,默认主体", Grid1, False)
        bgset.ColLocked("用户id,用户名称,默认主体", Grid2, False)
        bgset.ColLocked("用户id,用户名称,默认主体", Grid3, False)
    End Sub

    ''' <summary>
    ''' Multi-select mode switches all three grids to a checkbox "选择" column and makes Button1
    ''' collect checked rows through Getbid instead of the highlighted row.
    ''' </summary>
    Public Sub New(ByVal findText As String, Optional ByVal x显示的选项卡 As String = "", Optional ByVal x显示用户主体 As String = "", Optional ByVal sel多选 As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        bFindText = findText
        b显示用户主体 = x显示用户主体
        b显示的选项卡 = x显示的选项卡

        If sel多选 = True Then
            Grid1.MultiSelect = True
            Grid2.MultiSelect = True
            Grid3.MultiSelect = True
        Else
            Grid1.MultiSelect = False
            Grid2.MultiSelect = False
            Grid3.MultiSelect = False
        End If
        ' Field initializers run before this constructor body, so this assignment overrides the
        ' False default of sel可以多选 before Load calls meshow.
        sel可以多选 = sel多选
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        bgset.findGrid(Grid3, Me.TextBox3.Text, "")

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        bgset.findGrid(Grid1, Me.TextBox1.Text, "")
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

    End Sub
    Private WithEvents ztlei As New TongYong.TongYongData("核算主体")
    Dim gllei As New gl.gl(True)
    Dim BtabOne As New DataTable

    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Becomes True at the end of the first meshow, so later reloads from the subject picker leave
    ''' Grid3's search results untouched.
    ''' </summary>
    Dim bqidong As Boolean = False

    Private Sub meshow()
        Dim sql, sql公共, sql1 As String
        Dim findSafe As String

        bshow1 = True
        ztlei.Set控件(Me.TextBox2, Me.Button5)
        ' The query ends in " where ", so the caller must append a condition. The ledger test sits
        ' in the ON clause, so the left join keeps users without a matching subject row, and
        ' zhutiname is then null.
        sql = "select yonghu.Bid,yonghu.Name,yonghu.Danwei," _
        & "yonghu.zhuti,yonghu.beizhu,ztedit.zhi1 as zhutiname,yonghu.Nameid" _
        & " from yonghu  left outer join ztedit " _
        & "on yonghu.zhuti=ztedit.name and ztedit.lei='核算主体'" _
        & " and ztedit.zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and yonghu.zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' where "
        sql公共 = "yonghu.zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' "
        If bFindText <> "" And bqidong = False Then
            findSafe = Replace(bFindText, "'", "''")
            ' AND binds tighter than OR, so the ledger condition is repeated in each OR branch.
            ' This keeps every match (Nameid, Name or zhujima containing the text) inside the
            ' current ledger.
            sql1 = sql公共 & " and  yonghu.Nameid like '%" & findSafe & "%' or " & sql公共 & " and yonghu.Name like '%" & findSafe & "%' or " & sql公共 & " and yonghu.zhujima like '%" & findSafe & "%' "
            Dim BtabOne1 As New DataTable

            BtabOne1 = gllei.GetDataTable(sql & sql1)
            ' The extra row is the header row 0; data occupies rows 1 to Count.
            Me.Grid3.Rows = BtabOne1.Rows.Count + 1
            Grid3.Cols = 4
            Grid3.Column(0).Visible = False

            If sel可以多选 = False Then
                bgset.setGeShi("用户id,用户名称,默认主体", "", Grid3, True)
            Else
                bgset.setGeShi("选择,用户id,用户名称,默认主体", "", Grid3, True)
                Grid3.Column(1).CellType = FlexCell.CellTypeEnum.CheckBox
            End If

            bgset.DataToGridcol(BtabOne1, "用户id,用户名称,默认主体", "Nameid,Name,zhutiname", Grid3, 0, 1, "Bid", 0, False)
        End If

        ' For example, "全部" clears the subject box and adds no subject test, "A01" adds
        ' yonghu.zhuti='A01', and an empty value falls back to G_ZhuTi.
        If b显示用户主体 <> "" Then
            If b显示用户主体 = "全部" Then
                Me.TextBox2.Text = ""
                TextBox2.Tag = ""
            Else
                sql公共 = sql公共 & " and yonghu.zhuti='" & Replace(b显示用户主体, "'", "''") & "' "
                ztlei.bty.Text直接显示已绑定信息(b显示用户主体, bshow1)
            End If
        Else
            sql公共 = sql公共 & " and yonghu.zhuti='" & gllei.gShezhi公设置.G_ZhuTi & "' "
            ztlei.bty.Text直接显示已绑定信息(gllei.gShezhi公设置.G_ZhuTi, bshow1)
        End If
        ' Grid1 is rebuilt from scratch on every call, and BtabOne keeps the latest result for the
        ' form.
        BtabOne = gllei.GetDataTable(sql & sql公共)

        Grid1.Rows = BtabOne.Rows.Count + 1
        Grid1.Cols = 4
        Grid1.Column(0).Visible = False

        If sel可以多选 = False Then
            bgset.setGeShi("用户id,用户名称,默认主体", "", Grid1, True)
        Else
            bgset.setGeShi("选择,用户id,用户名称,默认主体", "", Grid1, True)
            Grid1.Column(1).CellType = FlexCell.CellTypeEnum.CheckBox
        End If

        bgset.DataToGridcol(BtabOne, "用户id,用户名称,默认主体", "Nameid,Name,zhutiname", Me.Grid1, 0, 1, "Bid", 0, False)
        ' The colleague tab always reflects the logged-in user G_yonghu and follows the same
        ' single or multi selection mode.
        bYongHugx.ShowGrid同事(Grid2, gllei.gShezhi公设置.G_yonghu, sel可以多选)
        bqidong = True

    End Sub


    Dim bshow1 As Boolean = False
    ''' <summary>
    ''' Result of the dialog: a single Bid, or a comma-joined list in multi-select mode. Button2 or
    ''' a failed OK leaves it empty.
    ''' </summary>
    Public GYongHuBid As String

    ''' <summary>
    ''' Fires when the subject picker's tag changes; an empty subject becomes "全部", so the list then
    ''' shows every subject in the ledger.
    ''' </summary>
    Private Sub ztlei_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles ztlei.Text_tag修改
        bshow1 = True

        b显示用户主体 = ztlei.GetTagZhi(NewTag, 1)
        If b显示用户主体 = "" Then
            b显示用户主体 = "全部"
        End If
        meshow()
    End Sub

    ''' <summary>
    ''' Collects the Tag of column 0 for every data row whose column 1 text is "1" (a checked box).
    ''' For example, with rows 2 and 4 checked and tags 7 and 9, it returns "7,9"; with nothing
    ''' checked it returns "".
    ''' </summary>
    Private Function Getbid(ByVal g As FlexCell.Grid) As String
        Dim RetStr As String
        Dim i1 As Integer
        If g.Rows <= 1 Then RetStr = ""
        RetStr = ""
        If g.Rows > 1 Then


            For i1 = 1 To g.Rows - 1
                If g.Cell(i1, 1).Text = "1" Then
                    If RetStr = "" Then
                        RetStr = CStr(g.Cell(i1, 0).Tag)
                    Else
                        RetStr &= "," & g.Cell(i1, 0).Tag
                    End If

                End If
            Next
        End If
        Return RetStr
    End Function

    ''' <summary>
    ''' Reads the result from whichever tab is active. A FirstRow of 0 or less means only the header
    ''' row or nothing is selected, and the form closes only when a non-empty Bid was obtained.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sel1 As Boolean

        If Me.TabControl1.SelectedIndex = 0 Then
            If sel可以多选 = False Then
                If Grid1.Selection.FirstRow <= 0 Then
                    MsgBox("没有进行选择，请选择一行用户名。", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                GYongHuBid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
            Else
                GYongHuBid = Getbid(Grid1)

            End If
            If GYongHuBid = "" Then
                MsgBox("没有对用户进行选择", MsgBoxStyle.Information, "提示")
                Exit Sub

            End If
            Me.Close()
        ElseIf Me.TabControl1.SelectedIndex = 1 Then
            If sel可以多选 = False Then
                If Grid2.Selection.FirstRow <= 0 Then
                    MsgBox("没有进行选择，请选择一行用户名。", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                GYongHuBid = Grid2.Cell(Grid2.Selection.FirstRow, 0).Tag
            Else
                GYongHuBid = Getbid(Grid2)
            End If
            If GYongHuBid = "" Then
                MsgBox("没有对用户进行选择", MsgBoxStyle.Information, "提示")
                Exit Sub

            End If
            Me.Close()
        ElseIf Me.TabControl1.SelectedIndex = 2 Then
            If sel可以多选 = False Then
                If Grid3.Selection.FirstRow <= 0 Then
                    MsgBox("没有进行选择，请选择一行用户名。", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                GYongHuBid = Grid3.Cell(Grid3.Selection.FirstRow, 0).Tag
            Else
                GYongHuBid = Getbid(Grid3)
            End If

            If GYongHuBid = "" Then
                MsgBox("没有对用户进行选择", MsgBoxStyle.Information, "提示")
                Exit Sub

            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel clears the result so the caller sees "" and knows nothing was picked.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GYongHuBid = ""
        Me.Close()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        bgset.findGrid(Me.Grid2, Me.TextBox4.Text, "")

    End Sub

    Private Sub frm选择用户_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Leaves one and a half button widths on the right for Button1 and Button2. For example, a
        ' client width of 600 with 80-wide buttons gives a 480-wide tab control, and the buttons
        ' start at 1 + 480 + 20 = 501.
        Me.TabControl1.Width = Me.ClientSize.Width - Me.Button1.Width * 1.5


        Me.TabControl1.Height = Me.ClientSize.Height - Me.Button1.Height

        Me.TabControl1.Left = 1
        Me.TabControl1.Top = Me.Button1.Height / 2

        Me.Grid1.Width = Me.TabControl1.Width - 8
        Me.Grid1.Height = Me.TabControl1.Height - 25 - Me.TextBox1.Top * 2 - Me.TextBox1.Height
        Me.Grid1.Left = 0
        ' Places the grid under the search box with a gap equal to the box's own top margin.
        Me.Grid1.Top = Me.TextBox1.Top * 2 + Me.TextBox1.Height

        ' All three tabs share one layout, so Grid2 and Grid3, their search boxes and their find
        ' buttons copy Grid1's tab geometry.
        Me.Grid2.Size = Me.Grid1.Size
        Me.Grid3.Size = Me.Grid1.Size

        Me.Grid2.Location = Me.Grid1.Location
        Me.Grid3.Location = Me.Grid1.Location

        Me.TextBox4.Size = Me.TextBox1.Size
        Me.TextBox4.Location = Me.TextBox1.Location

        Me.TextBox3.Size = Me.TextBox1.Size
        Me.TextBox3.Location = Me.TextBox1.Location

        Me.Button7.Location = Me.Button3.Location
        Me.Button7.Size = Me.Button3.Size

        Me.Button6.Location = Me.Button3.Location
        Me.Button6.Size = Me.Button3.Size

        Button1.Left = Me.TabControl1.Left + Me.TabControl1.Width + Me.Button1.Width / 4
        Button2.Left = Me.TabControl1.Left + Me.TabControl1.Width + Me.Button1.Width / 4
    End Sub
    Dim bYongHugx As New yonghu用户关系
    Dim sel可以多选 As Boolean = False

    ''' <summary>
    ''' Adds the highlighted row range (FirstRow to LastRow, not checkboxes) of the user list or
    ''' search tab as colleagues of the current user, then reloads Grid2. On the colleague tab
    ''' itself it does nothing.
    ''' </summary>
    Private Sub 加为同事ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 加为同事ToolStripMenuItem.Click
        If TabControl1.SelectedIndex = 0 Then
            If Grid1.Selection.FirstRow > 0 Then
                Dim tb As String = ""
                Dim i1 As Integer
                For i1 = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                    If tb = "" Then
                        tb = Grid1.Cell(i1, 0).Tag
                    Else
                        tb &= "," & Grid1.Cell(i1, 0).Tag
                    End If

                Next
                bYongHugx.add增加关系人(tb, gllei.gShezhi公设置.G_yonghu)

                bYongHugx.ShowGrid同事(Grid2, gllei.gShezhi公设置.G_yonghu, sel可以多选)
            End If
        Else
            If TabControl1.SelectedIndex = 2 Then
                If Grid3.Selection.FirstRow > 0 Then
                    Dim tb2 As String = ""
                    Dim i1 As Integer
                    For i1 = Grid3.Selection.FirstRow To Grid3.Selection.LastRow
                        If tb2 = "" Then
                            tb2 = Grid3.Cell(i1, 0).Tag
                        Else
                            tb2 &= "," & Grid3.Cell(i1, 0).Tag
                        End If

                    Next
                    bYongHugx.add增加关系人(tb2, gllei.gShezhi公设置.G_yonghu)
                    bYongHugx.ShowGrid同事(Grid2, gllei.gShezhi公设置.G_yonghu, sel可以多选)

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes the highlighted Grid2 rows from the current user's colleagues and reloads Grid2; the
    ''' tb check skips the call when no Bid was gathered.
    ''' </summary>
    Private Sub 从同事组移除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 从同事组移除ToolStripMenuItem.Click
        If Grid2.Selection.FirstRow > 0 Then
            Dim tb As String = ""
            Dim i1 As Integer
            For i1 = Grid2.Selection.FirstRow To Grid2.Selection.LastRow
                If tb = "" Then
                    tb = Grid2.Cell(i1, 0).Tag
                Else
                    tb &= "," & Grid2.Cell(i1, 0).Tag
                End If

            Next
            If tb <> "" Then
                bYongHugx.del同事(tb, gllei.gShezhi公设置.G_yonghu)

                bYongHugx.ShowGrid同事(Grid2, gllei.gShezhi公设置.G_yonghu, sel可以多选)
            End If
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    ''' <summary>
    ''' These menu actions act on the checkbox column 1 of Grid1 and only make sense in multi-select
    ''' mode.
    ''' </summary>
    Private Sub 反选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反选ToolStripMenuItem.Click
        bgset.select反选(Grid1, 1)
    End Sub

    Private Sub 全选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全选ToolStripMenuItem.Click
        bgset.select全选(Grid1, 1)
    End Sub

    Private Sub 取消选择ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消选择ToolStripMenuItem.Click
        bgset.select取消选择(Grid1, 1)
    End Sub

    Private Sub 反选ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反选ToolStripMenuItem1.Click
        bgset.select反选(Grid2, 1)
    End Sub


    Private Sub 全选ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全选ToolStripMenuItem1.Click
        bgset.select全选(Grid2, 1)
    End Sub

    Private Sub 取消选择ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消选择ToolStripMenuItem1.Click
        bgset.select取消选择(Grid2, 1)
    End Sub

    ''' <summary>
    ''' Filters Grid1 on every keystroke, the same call Button3 makes. Grid3 has no such handler and
    ''' searches only through Button6.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        bgset.findGrid(Grid1, Me.TextBox1.Text, "")
    End Sub


    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        bgset.findGrid(Me.Grid2, Me.TextBox4.Text, "")
    End Sub
End Class
