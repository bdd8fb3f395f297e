''' <summary>
''' Keeps named sets of preset query conditions, each tied to a key item, and lets the user add,
''' edit and delete them. The key item comes from TextandButton1. Year, month, day and quarter give
''' fixed value lists in Grid2; any other text loads rows through SelectKongJian1. Checked rows of
''' Grid2 are turned into delimited text by GridToText and saved through bSave, which also lists the
''' saved records in Grid1. Editing reads a record back into TextBox1 and Grid2, and the key item
''' must match before that happens. The radio buttons choose whether records are filed under the
''' account set or under the current user.
''' </summary>
Public Class FormCX查询预制条件
    Dim bMobanbid As String
    ''' <summary>
    ''' Helper whose gShezhi公设置 supplies the current user and account set names that build the
    ''' storage category.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Declared WithEvents, so when RadioButton1_CheckedChanged replaces it with a new instance,
    ''' the Add增加时 handler is wired to the new object.
    ''' </summary>
    Dim WithEvents bSave As JiBenXinXi.JianDanset简单设置
    Dim bXiangMuname As String = ""
    Dim bgset As New SetGrid.SetGrid
    Dim byhlei As New JiBenXinXi.YongHu("")
    ''' <summary>
    ''' Guard set while the radio handler reverts a change, so the CheckedChanged event raised by
    ''' that revert does nothing.
    ''' </summary>
    Dim bXiTongChang As Boolean = False
    Sub New(ByVal Mobanbid As String)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        '设置选择对象
        bMobanbid = Mobanbid
    End Sub
    Private Sub FormCX查询预制条件_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 is shrunk to almost nothing, so the usable columns start at index 1, where the
        ' 选择 checkbox sits.
        Grid2.Column(0).Width = 1
        ' The default category is per user; RadioButton1 switches it to the account set.
        bXiangMuname = "查询预制条件-" & gllei.gShezhi公设置.G_yonghu
        Grid1.ExtendLastCol = True
        bSave = New JiBenXinXi.JianDanset简单设置(bXiangMuname, gllei.gShezhi公设置.G_zhangTao)
        ' Pairs the stored fields Name and Guanlian1 with the captions 名称 and 关键项目 for the list in
        ' Grid1.
        bSave.bty.Col(TongYong.TongYongData.sx属性.Name) = "Name,Guanlian1"
        bSave.bty.Col(TongYong.TongYongData.sx属性.名称) = "名称,关键项目"
        bSave.bty.showGrid(Grid1)
        If byhlei.qx权限单个("账套报表管理员") = False Then
            RadioButton1.Enabled = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub TextandButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextandButton1.Click
        Dim bkx As New JiBenXinXi.kx可选项选择("年,月,日,季")
        bkx.ShowDialog()
        ' byes stays empty when the picker closes without a choice, which leaves the current key
        ' item unchanged.
        If bkx.byes <> "" Then
            TextandButton1.Text = bkx.byes
        End If
    End Sub

    Private Sub TextandButton1_TextChange(ByVal Text As String, ByVal Tag As String) Handles TextandButton1.TextChange
        Grid2.ExtendLastCol = True
        If Text <> "" Then
            ' The four period items get a fixed, locally built list; any other text is treated as
            ' a selection source for SelectKongJian1.
            If Text = "年" Or Text = "月" Or Text = "日" Or Text = "季" Then
                '1    选择  排序  名称
                '2    选择  排序  编号  名称

                SelectKongJian1.selectNR内容 = ""
                Dim i As Integer
                ' Five columns means the hidden column 0 plus the four named columns, so 名称 lands
                ' in column 2. GridToText relies on that position.
                Grid2.Cols = 5
                Grid2.Rows = 1
                bgset.setGeShi("选择,名称,排序,显示时的文本", "", Grid2, True)
                bgset.Celltype("选择", Grid2) = FlexCell.CellTypeEnum.CheckBox
                Grid2.Column(2).Locked = True
                Select Case Text
                    Case "年"
                        Grid2.Cell(0, 2).Text = "  年  "
                        Grid2.Rows = 31
                        For i = 1 To 30
                            ' Str adds a leading space to positive numbers, so i=1 gives " 2010"
                            ' and i=30 gives " 2039". These spaced strings become the saved keys.
                            Grid2.Cell(i, 2).Text = Str(2009 + i)
                        Next
                    Case "月"
                        Grid2.Cell(0, 2).Text = "  月  "
                        Grid2.Rows = 13
                        For i = 1 To 12
                            Grid2.Cell(i, 2).Text = Str(i)
                        Next
                    Case "日"
                        Grid2.Cell(0, 2).Text = "  日  "
                        Grid2.Rows = 32
                        For i = 1 To 31
                            Grid2.Cell(i, 2).Text = Str(i)
                        Next
                    Case "季"
                        Grid2.Cell(0, 2).Text = "  季  "
                        Grid2.Rows = 5
                        For i = 1 To 4
                            Grid2.Cell(i, 2).Text = Str(i)
                        Next
                End Select
            Else

                SelectKongJian1.selectNR内容 = Text
                Try
                    Dim Table1 As New DataTable
                    ' Col(10) = "1" gives a names-only layout. Otherwise an extra 编号 column is
                    ' filled from the source column named in Col(3).
                    If SelectKongJian1.bSelLei.Gty.Col(10) = "1" Then
                        bgset.setGeShi("选择,名称,排序,显示时的文本", "", Grid2, True)
                        Table1 = SelectKongJian1.bSelLei.Gty.GetAllTab
                        Grid2.Cols = 5

                        bgset.ColLocked("名称", Grid2, False)
                    Else
                        Table1 = SelectKongJian1.bSelLei.Gty.GetAllTab(, SelectKongJian1.bSelLei.Gty.Col(3))
                        bgset.setGeShi("选择,编号,名称,排序,显示时的文本", "", Grid2, True)
                        bgset.ColLocked("编号,名称", Grid2, False)
                        Grid2.Cols = 6
                    End If
                    bgset.Celltype("选择", Grid2) = FlexCell.CellTypeEnum.CheckBox
                    If Table1.Rows.Count > 0 Then
                        Grid2.Rows = Table1.Rows.Count + 1
                        If SelectKongJian1.bSelLei.Gty.Col(10) = "1" Then
                            ' Fills 名称 from the source column named in Col(5), starting at grid
                            ' row 1 so the header row stays intact.
                            bgset.DataToGridcol(Table1, "名称", SelectKongJian1.bSelLei.Gty.Col(5), Grid2, 0, 1, SelectKongJian1.bSelLei.Gty.Col(2), 0)
                        Else
                            bgset.DataToGridcol(Table1, "名称,编号", SelectKongJian1.bSelLei.Gty.Col(5) & "," & SelectKongJian1.bSelLei.Gty.Col(3), Grid2, 0, 1, SelectKongJian1.bSelLei.Gty.Col(2), 0)
                        End If
                    Else
                        Grid2.Rows = 1
                    End If
                Catch ex As Exception
                    ' Any failure while loading leaves only the header row, so GridToText returns
                    ' "" and saving is refused.
                    Grid2.Rows = 1
                End Try
            End If
        End If
    End Sub

    Private Sub SelectKongJian1_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles SelectKongJian1.Text_tag修改
        ' Shows the bid and the text of the current selection as a label.
        Label2.Text = SelectKongJian1.GetBid & " " & SelectKongJian1.Text
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '保存
        If Trim(TextandButton1.Text) = "" Then
            MsgBox("没有指定项目！", 64, "提示")
            Exit Sub
        End If
        ' Used only as an emptiness check; the text is built again for the actual save.
        Dim i As String = GridToText(Grid2)
        If i = "" Then
            MsgBox("没有要保存的选项！", 64, "提示")
            Exit Sub
        End If
        ' A non-empty return is an error message. Edit later reads the name back from Name, the
        ' grid text from Tag, and compares Guanlian1 with the key item.
        Dim s1 As String = bSave.save("", TextBox1.Text, GridToText(Grid2), "", , TextandButton1.Text)
        If s1 <> "" Then
            MsgBox(s1, MsgBoxStyle.OkOnly, "提示")
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' A default parameterized property, so GridToText(Grid2) = text runs the setter and restores a
    ''' saved selection onto the grid.
    ''' </summary>
    Default Public Property GridToText(ByVal g As FlexCell.Grid) As String
        '将grid显示的数据转换成text形式存储的数据文件，用来保存
        Get
            GridToText = ""
            If g.Rows > 1 Then
                ' The getter and setter must use the same separator strings, or the saved text
                ' cannot be parsed back.
                Dim XML As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
                Dim statr As Integer
                Dim colsort As Integer
                Dim colname As Integer
                If TextandButton1.Text = "年" Or TextandButton1.Text = "月" Or TextandButton1.Text = "日" Or TextandButton1.Text = "季" Then
                    statr = 2
                    colsort = bgset.GetColindex("排序", g)
                    colname = bgset.GetColindex("显示时的文本", g)
                    ' Row 0 is the header. Only rows whose column 1 checkbox reads "1" are
                    ' written, each keyed by its name with 排序 and 文本 attributes.
                    For i As Integer = 1 To g.Rows - 1
                        If g.Cell(i, 1).Text = "1" Then
                            XML.SetOrGet属性(g.Cell(i, statr).Text, "排序", True) = g.Cell(i, colsort).Text
                            XML.SetOrGet属性(g.Cell(i, statr).Text, "文本", True) = g.Cell(i, colname).Text
                        End If
                    Next
                    GridToText = XML.GText
                Else
                    ' Looks up the 名称 column by name, because the layout with 编号 shifts it to a
                    ' different index.
                    statr = bgset.GetColindex("名称", g)
                    colsort = bgset.GetColindex("排序", g)
                    colname = bgset.GetColindex("显示时的文本", g)
                    For i As Integer = 1 To g.Rows - 1
                        If g.Cell(i, 1).Text = "1" Then
                            XML.SetOrGet属性(g.Cell(i, statr).Text, "排序", True) = g.Cell(i, colsort).Text
                            XML.SetOrGet属性(g.Cell(i, statr).Text, "文本", True) = g.Cell(i, colname).Text
                        End If
                    Next
                    GridToText = XML.GText
                End If

            End If
        End Get
        Set(ByVal value As String)
            Dim XML As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            Dim statr As Integer
            Dim colsort As Integer
            Dim colname As Integer
            XML.GText = value
            statr = bgset.GetColindex("名称", g)
            colsort = bgset.GetColindex("排序", g)
            colname = bgset.GetColindex("显示时的文本", g)

            Dim Table1 As New DataTable
            ' Each saved element becomes a row whose bid column holds the element name. That is
            ' the value joined to the grid's 名称 column below.
            Table1 = XML.GetAllTab所有属性为列的表
            If Table1.Rows.Count > 0 Then
                ' Marks every restored row as selected, so the join below also ticks its checkbox.
                Table1.Columns.Add("选择", Type.GetType("System.String"))
                For i As Integer = 0 To Table1.Rows.Count - 1
                    Table1.Rows(i).Item("选择") = "1"
                Next
                ' Rows only match if Grid2 already holds the same key item's list.
                ' ToolStripButton2_Click checks Guanlian1 for this reason before restoring.
                bgset.LianJie_联接表与tab(g, "名称", Table1, "bid", "排序,文本,选择", "排序,显示时的文本,选择")
            End If
        End Set
    End Property

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If bXiTongChang Then Exit Sub
        ' The category can only change in add mode, because switching it rebuilds bSave and would
        ' drop the record being edited.
        If bSave.dq当前模式 = bSave.Ms当前模式.增加模式 Then
            '重新设置分类
            If RadioButton1.Checked Then
                bXiangMuname = "查询预制条件-" & gllei.gShezhi公设置.G_zhangTao
            Else
                bXiangMuname = "查询预制条件-" & gllei.gShezhi公设置.G_yonghu
            End If
            bSave = New JiBenXinXi.JianDanset简单设置(bXiangMuname, gllei.gShezhi公设置.G_zhangTao)
            bSave.bty.Col(TongYong.TongYongData.sx属性.Name) = "Name,Guanlian1"
            bSave.bty.Col(TongYong.TongYongData.sx属性.名称) = "名称,关键项目"
            bSave.bty.showGrid(Grid1)
        Else
            MsgBox("修改模式中，不可以进行分类切换")
            bXiTongChang = True
            ' Flips the buttons back to their previous state. While bXiTongChang is set, the
            ' CheckedChanged event raised by the flip returns at once.
            If RadioButton1.Checked Then
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
            End If
            bXiTongChang = False
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        '修改

        If Grid1.Rows > 1 Then
            If Grid1.Selection.FirstRow > 0 Then
                ' The tag in column 0 of the selected Grid1 row is the record key passed to Edit
                ' and Del. An empty tag means no record.
                If Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag <> "" Then
                    Dim S1 As String = bSave.Edit(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
                    If S1 <> "" Then
                        MsgBox(S1, MsgBoxStyle.Information, "提示")
                        ' Every failed edit path calls Add to put bSave back into add mode, which
                        ' also resets Label5 through Add增加时.
                        bSave.Add()
                        Exit Sub
                    End If
                    ' The saved grid text only fits the list built for its own key item, so a
                    ' different key item is rejected.
                    If TextandButton1.Text <> bSave.GetZhi(bSave.Lie数据列.Guanlian1) Then
                        MsgBox("项目不匹配！要修改的关键项目名称为：" & bSave.GetZhi(bSave.Lie数据列.Guanlian1), MsgBoxStyle.Information, "提示")
                        bSave.Add()
                        Exit Sub
                    End If
                    TextBox1.Text = bSave.GetZhi(bSave.Lie数据列.Name)
                    GridToText(Grid2) = bSave.GetZhi(bSave.Lie数据列.Tag)
                    Label5.Text = "修改"
                Else
                    MsgBox("没有可以修改的内容")
                    bSave.Add()
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        '删除 参照toolstripButton2_Click
        If bSave.dq当前模式 = bSave.Ms当前模式.修改模式 Then
            MsgBox("修改时，不可以进行删除操作", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If Grid1.Rows > 1 Then
            If Grid1.Selection.FirstRow > 0 Then
                If Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag <> "" Then
                    ' 4 + 16 is a Yes/No box with the critical icon; answering No cancels the
                    ' delete.
                    If MsgBox("真的要删除吗？", 4 + 16, "提示") = MsgBoxResult.No Then Exit Sub
                    Dim S1 As String = bSave.Del(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
                    If S1 <> "" Then
                        MsgBox(S1, MsgBoxStyle.Information, "提示")
                        bSave.Add()
                    End If
                Else
                    MsgBox("没有可以修改的内容")
                    bSave.Add()
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub bSave_Add增加时() Handles bSave.Add增加时
        Label5.Text = "增加"
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        '增加
        bSave.Add()
    End Sub

    Private Sub TextandButton1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextandButton1.Load

    End Sub
End Class
