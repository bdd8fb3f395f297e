' Maintains two record sets in the shared project table: fixed-asset categories shown in TreeView1
' through bty1, and asset-card field definitions shown in Grid1 through bty2. Each set is edited
' in text boxes, where a blank key (bty1ms or bty2ms) makes the next save add a row and a key
' loaded by 修改 makes it overwrite that row. Grid2 is a layout designer: each button cell holds in
' its Tag a ",,"-separated list of "name|value" pairs, with the field bid first. Grid3 shows the
' selected cell's pairs for editing and writes them back. The flags Grid3Chenge and BJLGrid2 mark
' changes made by code, so the CellChange handlers do not clear or rewrite tags while code fills
' cells.
Imports KongJian
Public Class Frm单据模板设置
    ''' <summary>
    ''' Each holds the key of the row last loaded by 修改 for its record set; "" means the next save
    ''' adds a new row. Button1 and Button6 reset them.
    ''' </summary>
    Dim bty1ms As String = "", bty2ms As String = ""
    Dim bty1, bty2 As New TongYong.TongYongData("")
    Dim gllei As New gl.gl(True)
    Dim bFrmTuPian As New fuzhudll.Frm图片
    Dim bXM As New JiBenXinXi.XiangMu
    ''' <summary>
    ''' True only while Button7 sets ComboBox1 from a loaded record, so SelectedIndexChanged neither
    ''' opens the project picker nor clears Label9.
    ''' </summary>
    Dim BPingBi As Boolean
    Dim bgset As New SetGrid.SetGrid
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears the category inputs and forgets the loaded key, so the next 保存 adds a category
        ' instead of overwriting one.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        bty1ms = ""
    End Sub
    Private Sub Frm单据模板设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' GetTab runs on the instance built with "" before that instance is replaced. Both record
        ' sets are built from its tables with the columns "shuxing" and "zhi", and each condition
        ' string filters on the current zhangtao, Zztid and item name.
        bty1 = New TongYong.TongYongData(bty1.GetTab("固定资产_分类", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bty1.Col(TongYong.TongYongData.sx属性.条件) = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and XiangMuName='固定资产分类'"
        bty1.showTree(TreeView1)
        TreeView1.ImageList = bFrmTuPian.ImageList1
        ' TextBox8.Tag is read later by Button12 through bty1.GetTagZhi to find the chosen
        ' category.
        bty1.Set控件(TextBox8, Button10)

        bty2 = New TongYong.TongYongData(bty1.GetTab("固定资产卡片字段设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bty2.Col(TongYong.TongYongData.sx属性.条件) = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and XiangMuName='固定资产卡片字段设置'"
        bty2.showGrid(Grid1)
        ' Column 0 keeps its type, and every other column becomes button cells, so clicking one
        ' raises Grid2_ButtonClick. Grid3 starts with only its header row and two columns.
        For i = 1 To Grid2.Cols - 1
            Grid2.Column(i).CellType = FlexCell.CellTypeEnum.Button
        Next
        Grid3.Rows = 1
        Grid3.Cols = 2
    End Sub
    '修改
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim rt As String
        If Not TreeView1.SelectedNode Is Nothing Then
            ' The node Tag is the row key. An empty result means success, and only then are the
            ' boxes filled and the key kept for 保存.
            rt = bty1.edit(CStr(TreeView1.SelectedNode.Tag))
            If rt <> "" Then
                MsgBox(rt, MsgBoxStyle.Information, "提示")
            Else
                TextBox1.Text = bty1.GBRow("bh")
                TextBox2.Text = bty1.GBRow("name")
                TextBox3.Text = bty1.GBRow("beizhu")
                bty1ms = CStr(TreeView1.SelectedNode.Tag)
            End If
        End If
    End Sub
    '删除
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim rt As String
        If Not TreeView1.SelectedNode Is Nothing Then

            ' A non-empty result from del is a message for the user and is shown as is.
            rt = bty1.del(CStr(TreeView1.SelectedNode.Tag), False, "", False, TreeView1.SelectedNode.Text)
            If rt <> "" Then
                MsgBox(rt, MsgBoxStyle.Information, "提示")
            End If
        End If
    End Sub
    '保存

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim rt As String
        ' With no loaded key a new row is added first; otherwise every field below overwrites the
        ' row loaded by 修改, including zhangtao and Zztid taken from the current settings.
        If bty1ms = "" Then bty1.Add()
        bty1.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        bty1.GBRow("Zztid") = gllei.gShezhi公设置.G_ZhuTi
        bty1.GBRow("bh") = TextBox1.Text
        bty1.GBRow("name") = TextBox2.Text
        bty1.GBRow("beizhu") = TextBox3.Text
        bty1.GBRow("XiangMuName") = "固定资产分类"
        ' zhi1 holds the value gllei.ts.PY returns for the category name, recomputed on each save.
        bty1.GBRow("zhi1") = gllei.ts.PY(TextBox2.Text)
        rt = bty1.update("")
        If rt <> "" Then
            MsgBox(rt, MsgBoxStyle.Information, "提示")
        End If
    End Sub
    '单据模板设置
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox4.Text = ""
        Label9.Text = ""
        Label9.Tag = ""
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        ' If this changes the selection, SelectedIndexChanged runs with BPingBi False and applies
        ' its rules to Label9.
        ComboBox1.SelectedIndex = 0
        TextBox5.Text = ""
        bty2ms = ""

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim [cstr] As String
        Dim rt As String
        If bty2ms = "" Then
            bty2.Add()
        Else

        End If
        bty2.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        bty2.GBRow("Zztid") = gllei.gShezhi公设置.G_ZhuTi
        bty2.GBRow("name") = TextBox4.Text
        bty2.GBRow("Zhi1") = ComboBox2.Text
        ' Zhi2 holds the bid of a chosen project for 自定义项目, "" for <无>, and the item text itself
        ' otherwise. Button7 reverses this mapping.
        If ComboBox1.Text = "自定义项目" Then
            bty2.GBRow("Zhi2") = CStr(Label9.Tag)
        ElseIf ComboBox1.Text = "<无>" Then
            bty2.GBRow("Zhi2") = ""
        Else
            bty2.GBRow("Zhi2") = ComboBox1.Text
        End If
        bty2.GBRow("XiangMuName") = "固定资产卡片字段设置"
        ' Zhi3 packs the two check boxes as "a,b": CheckBox1 checked and CheckBox2 unchecked give
        ' "1,0". Button7 reads positions 1 and 2 back.
        [cstr] = ""
        If CheckBox1.Checked Then
            [cstr] = "1"
        Else
            [cstr] = "0"
        End If
        If CheckBox2.Checked Then
            [cstr] = [cstr] & ",1"
        Else
            [cstr] = [cstr] & ",0"
        End If
        bty2.GBRow("Zhi3") = [cstr]
        bty2.GBRow("beizhu") = TextBox5.Text
        rt = bty2.update("")
        If rt <> "" Then
            MsgBox(rt, MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim rt As String
        If Grid1.Selection.FirstRow > 0 Then
            ' Row 0 is the header, so a data row must be selected. The key sits in the Tag of
            ' column 0 of that row.
            rt = bty2.edit(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
            If rt <> "" Then
                MsgBox(rt, MsgBoxStyle.Information, "提示")
            Else
                TextBox4.Text = bty2.GBRow("name")
                SetCombobox(ComboBox2, bty2.GBRow("Zhi1"))
                BPingBi = True
                ' 单位名称 and 折旧方法 are selected directly. An empty Zhi2 selects <无>, and any other
                ' value is taken as a project bid whose XiangMuName is looked up through bXM.Rrow.
                If bty2.GBRow("Zhi2") = "单位名称" Or bty2.GBRow("Zhi2") = "折旧方法" Then
                    SetCombobox(ComboBox1, bty2.GBRow("Zhi2"))
                Else
                    If bty2.GBRow("zhi2") = "" Then
                        SetCombobox(ComboBox1, "<无>")
                        Label9.Tag = ""
                        Label9.Text = ""
                    Else
                        SetCombobox(ComboBox1, "自定义项目")
                        Label9.Tag = bty2.GBRow("Zhi2")
                        If bty2.GBRow("Zhi2") <> "" Then
                            Label9.Text = CStr(bXM.Rrow(bty2.GBRow("Zhi2"))("XiangMuName"))
                        End If
                    End If
                End If
                BPingBi = False
                ' Positions 1 and 2 of Zhi3 correspond to the "a,b" pair written by Button5.
                If gllei.ts.QuShu(bty2.GBRow("Zhi3"), 1) = "1" Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If
                If gllei.ts.QuShu(bty2.GBRow("Zhi3"), 2) = "1" Then
                    CheckBox2.Checked = True
                Else
                    CheckBox2.Checked = False
                End If
                TextBox5.Text = bty2.GBRow("beizhu")
                ' The key is stored only after a successful load, so a failed edit leaves the
                ' previous save mode unchanged.
                bty2ms = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
            End If
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim rt As String
        If Grid1.Selection.FirstRow > 0 Then
            rt = bty2.del(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag, False, "", False, "")
            If rt <> "" Then
                MsgBox(rt, MsgBoxStyle.Information, "提示")
            End If
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' User changes only: picking anything other than 自定义项目 clears the project, and picking it
        ' opens the picker. A Nothing result leaves Label9 as it was.
        If BPingBi Then
        Else
            If ComboBox1.Text <> "自定义项目" Then

                Label9.Text = ""
                Label9.Tag = ""
            Else
                Dim drm As DataRow = bXM.showform()
                If Not drm Is Nothing Then
                    Label9.Tag = drm("bid").ToString
                    Label9.Text = drm("XiangMuName").ToString
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' True while Grid2_ButtonClick writes a cell, so Grid2_CellChange keeps the new Tag and
    ''' colours the cell instead of clearing it.
    ''' </summary>
    Dim BJLGrid2 As Boolean
    Private Sub Grid2_ButtonClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid2.ButtonClick
        BJLGrid2 = True
        Dim drm As DataRow = bty2.ShowForm(Grid2.Cell(e.Row, e.Col).Text)
        If Not drm Is Nothing Then
            ' The geometry comes from the Bounds of the selected cell. With bid "A7", bounds
            ' 40,20,80,18 and name "原值", the Tag begins "A7,,x|40,,y|20,,w|80,,h|18,,text|原值".
            Grid2.Cell(e.Row, e.Col).Tag = drm("bid").ToString & ",,x|" & Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Bounds.Left & ",,y|" & Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Bounds.Top _
                & ",,w|" & Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Bounds.Width & ",,h|" & Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Bounds.Height & ",,text|" & _
                drm("name").ToString
            ' 文本, 数值 and 整数 map to 文本框, 图片 to 片图框, and 文件 to 选择框. Any other type leaves the pair
            ' as "控件格式|".
            Dim tname As String = ""
            If drm("Zhi1").ToString = "文本" Then
                tname = "文本框"
            ElseIf drm("Zhi1").ToString = "数值" Then
                tname = "文本框"
            ElseIf drm("Zhi1").ToString = "整数" Then
                tname = "文本框"
            ElseIf drm("Zhi1").ToString = "图片" Then
                tname = "片图框"
            ElseIf drm("Zhi1").ToString = "文件" Then
                tname = "选择框"
            End If
            Grid2.Cell(e.Row, e.Col).Tag = Grid2.Cell(e.Row, e.Col).Tag & ",,控件格式|" & tname
            ' Grid3Chenge stops Grid3_CellChange from writing partly filled rows back while Grid3
            ' is refilled.
            Grid3Chenge = True
            ZHuan转文本到grid3(Grid2.Cell(e.Row, e.Col).Tag)
            Grid3Chenge = False
            ' The text is set while BJLGrid2 is still True, so a CellChange it raises keeps the
            ' Tag and turns the cell green.
            Grid2.Cell(e.Row, e.Col).Text = drm("name").ToString

        End If
        BJLGrid2 = False
    End Sub
    Private Sub Grid2_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid2.CellChange
        If BJLGrid2 Then
            If Grid2.Cell(e.Row, e.Col).Tag = "" Then
                Grid2.Cell(e.Row, e.Col).BackColor = Color.White
            Else
                Grid2.Cell(e.Row, e.Col).BackColor = Color.FromArgb(150, 218, 173)
            End If
        Else
            ' A user edit of a cell's text drops its layout Tag and resets the colour.
            Grid2.Cell(e.Row, e.Col).Tag = ""
            Grid2.Cell(e.Row, e.Col).BackColor = Color.White
        End If
    End Sub

    Private Sub Grid2_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid2.Click

    End Sub

    Private Sub Grid2_ColWidthChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.ColWidthChangeEventArgs) Handles Grid2.ColWidthChange
        ' Resizing moves cells, so every stored x, y, w and h entry is refreshed.
        BXiuGanXW属性()
    End Sub

    Private Sub Grid2_LeaveCell(ByVal Sender As Object, ByVal e As FlexCell.Grid.LeaveCellEventArgs) Handles Grid2.LeaveCell
        Grid3Chenge = True
        ' Grid3 is refilled from the cell being entered (NewRow, NewCol), not the one being left.
        ZHuan转文本到grid3(CStr(Grid2.Cell(e.NewRow, e.NewCol).Tag))
        Grid3Chenge = False
    End Sub

    Private Sub Grid2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid2.Load

    End Sub
    ''' <summary>
    ''' For each cell with a non-empty Tag, rewrites its x, y, w and h entries from the cell's
    ''' current Bounds through gllei.ts.Replace替换. Row 0 and column 0 are skipped.
    ''' </summary>
    Private Sub BXiuGanXW属性()
        Dim j, i As Integer
        For i = 1 To Grid2.Rows - 1
            For j = 1 To Grid2.Cols - 1
                If Grid2.Cell(i, j).Tag <> "" Then
                    Grid2.Cell(i, j).Tag = gllei.ts.Replace替换(Grid2.Cell(i, j).Tag, ",,x|", ",,x|" & Grid2.Cell(i, j).Bounds.Left, ",,")
                    Grid2.Cell(i, j).Tag = gllei.ts.Replace替换(Grid2.Cell(i, j).Tag, ",,y|", ",,y|" & Grid2.Cell(i, j).Bounds.Top, ",,")
                    Grid2.Cell(i, j).Tag = gllei.ts.Replace替换(Grid2.Cell(i, j).Tag, ",,w|", ",,w|" & Grid2.Cell(i, j).Bounds.Width, ",,")
                    Grid2.Cell(i, j).Tag = gllei.ts.Replace替换(Grid2.Cell(i, j).Tag, ",,h|", ",,h|" & Grid2.Cell(i, j).Bounds.Height, ",,")
                End If
            Next
        Next

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Non-numeric or non-positive input leaves that size unchanged, and Int truncates, so
        ' "5.8" gives 5. Rows and Cols include header row 0 and column 0.
        If Val(TextBox6.Text) > 0 Then
            Grid2.Rows = CInt(Int(Val(TextBox6.Text)))
        End If
        If Val(TextBox7.Text) > 0 Then
            Grid2.Cols = CInt(Int(Val(TextBox7.Text)))
            ' New columns also need the button type, so it is set again for every column from 1
            ' on.
            For i As Integer = 1 To Grid2.Cols - 1
                Grid2.Column(i).CellType = FlexCell.CellTypeEnum.Button
            Next
        End If
        Grid3Chenge = True
        ' Grid3 is cleared under Grid3Chenge, since the cell it showed may no longer exist.
        Grid3.Rows = 1
        Grid3Chenge = False
    End Sub


    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim bKZKJ写控件 As New K写入控件
        Dim frm As frm测试
        ' The text GridToText makes from Grid2 is shown, then converted by TextToTab and laid out
        ' as controls on frm.Panel1 for a modal preview.
        MsgBox(bKZKJ写控件.GridToText(Grid2))
        frm = New frm测试
        bKZKJ写控件.tabToKongJian表到控制(bKZKJ写控件.TextToTab(bKZKJ写控件.GridToText(Grid2)), frm.Panel1)
        frm.ShowDialog()
    End Sub

    Private Sub Grid2_RowHeightChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowHeightChangeEventArgs) Handles Grid2.RowHeightChange
        BXiuGanXW属性()
    End Sub

    Private Sub Grid2_SetCellText(ByVal Sender As Object, ByVal e As FlexCell.Grid.SetCellTextEventArgs) Handles Grid2.SetCellText

    End Sub
    '把一个grid的中的文本转到grid3中 以 ,,好隔开的数据
    Private Sub ZHuan转文本到grid3(ByVal text As String)
        ' ZuShu gives the number of ",," segments and QuShu(text, j) segment j. Segment 1 is the
        ' bid, shown by field name in row 1. Later segments are split into columns 0 and 1 through
        ' GetGangText树杠. "A7,,x|40,,y|20" gives four rows: header, 字段名称, x/40 and y/20.
        Dim i, j As Integer
        Dim bZFHC As TextSet.ZhiFu任意字符分段
        If text <> "" Then
            bZFHC = New TextSet.ZhiFu任意字符分段(",,")
            i = bZFHC.ZuShu(text)
            If i > 0 Then
                Grid3.Rows = i + 1
                Grid3.Cols = 2
                Grid3.Cell(1, 0).Text = "字段名称"
                For j = 1 To i
                    If j = 1 Then
                        Grid3.Cell(1, 1).Text = bty2.GetColZhi(bZFHC.QuShu(text, 1), "name")
                    Else
                        Grid3.Cell(j, 0).Text = gllei.ts.GetGangText树杠(bZFHC.QuShu(text, j), TextSet.TextSet.Gang树杠前后.树杠前)
                        Grid3.Cell(j, 1).Text = gllei.ts.GetGangText树杠(bZFHC.QuShu(text, j), TextSet.TextSet.Gang树杠前后.树杠后)
                    End If

                Next
                ' Row 1 and column 0 are locked, so only values from row 2 on can be edited.
                ' Grid3Totext rebuilds the bid segment from the old Tag.
                Grid3.Row(1).Locked = True
                Grid3.Column(0).Locked = True

            Else
                Grid3.Rows = 1
            End If

        Else
            Grid3.Rows = 1
        End If
    End Sub
    ''' <summary>
    ''' True while code fills or clears Grid3, so its CellChange handler does not write back to
    ''' Grid2.
    ''' </summary>
    Dim Grid3Chenge As Boolean = False
    Private Sub Grid3_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid3.CellChange
        If Grid3Chenge = False Then

            Grid3Totext()
        End If
    End Sub

    Private Sub Grid3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid3.Load

    End Sub
    ''' <summary>
    ''' Needs at least one pair row and an existing Tag on the selected Grid2 cell. It keeps the old
    ''' first segment and joins each row as "name|value" with ",," and no trailing separator, so
    ''' editing x to 45 gives "A7,,x|45,,y|20". It returns "" when skipped.
    ''' </summary>
    Private Function Grid3Totext() As String
        Dim t1 As String = ""
        Dim i As Integer
        Dim bzf任意 As TextSet.ZhiFu任意字符分段
        If Grid3.Rows > 2 Then
            If Not Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Tag = "" Then
                bzf任意 = New TextSet.ZhiFu任意字符分段(",,")
                t1 = bzf任意.QuShu(CStr(Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Tag), 1)
                t1 = t1 & ",,"
                For i = 2 To Grid3.Rows - 1
                    t1 = t1 & Grid3.Cell(i, 0).Text & "|" & Grid3.Cell(i, 1).Text
                    If i < Grid3.Rows - 1 Then
                        t1 = t1 & ",,"
                    End If

                Next
                Grid2.Cell(Grid2.Selection.FirstRow, Grid2.Selection.FirstCol).Tag = t1
            End If
        End If
        Return t1
    End Function
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Nothing is saved until a category has been chosen in TextBox8.
        If TextBox8.Tag <> "" Then
            ' The layout the preview shows is kept in the chosen category's own row (Zhi2, which
            ' the category rows leave unused); saving again replaces it.
            Dim bKZKJ写控件 As New K写入控件
            Dim bid As String = bty1.GetTagZhi(CStr(TextBox8.Tag), 1)
            Dim bGridText As String = bKZKJ写控件.GridToText(Grid2)
            ' The layout text and the bid go to NewCommand as the values for @p0 and @p1.
            Dim cmd As SqlClient.SqlCommand = gllei.NewCommand("update XiangMuMingXi set Zhi2=@p0 where XiangMuName='固定资产分类' and bid=@p1", bGridText, bid)
            Try
                If cmd.Connection.State = ConnectionState.Closed Then cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                ' The first tab's 保存 writes the row its 修改 loaded, so a 修改 of this category takes the new layout too.
                If bty1ms = bid Then bty1.GBRow("Zhi2") = bGridText
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "提示")
            End Try
            ' The close follows the Try block, so it runs after both a successful update and a
            ' caught error.
            cmd.Connection.Close()
        End If
    End Sub
End Class
