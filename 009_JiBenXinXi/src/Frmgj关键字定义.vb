' Edits the keyword records of the storage rule chosen in ComboBox1. Grid1 lists the rule's
' keywords, and Grid2 is a name/value property sheet whose rows depend on which of the four type
' radio buttons is checked. Each keyword's serialized property string is kept in the Tag of its
' Grid1 name cell and is moved into and out of Grid2 through Bsxset's default property. bgjty,
' filtered by guizename, supplies both the list and the current record (GBRow) that the save, load
' and delete buttons act on, and bid tells saving whether to add or edit. The bqd flag stays false
' until loading ends and is cleared inside the grid and combo handlers, so events that those
' handlers raise themselves do nothing.
Imports gl.gl
Imports FlexCell

Public Class Frmgj关键字定义
    ''' <summary>
    ''' Keyword table accessor. Its 规则名称 filter is reset whenever the rule changes, so showGrid and
    ''' GetAllTab see only that rule's keywords, and GBRow is the record that Button1_Click writes.
    ''' </summary>
    Dim bgjty As New TongYong.TongYongData("存储规则关键字表")
    ''' <summary>
    ''' Its ts member supplies the comma-list helpers used below (ZuShu, QuShu, Find串一含串二中的至少一值,
    ''' del串内容) and the line separator H回车.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Re-entrancy guard. The rule combo, Grid2.CellChange and Grid1.EnterRow handlers act only
    ''' while it is True, and each clears it until it finishes.
    ''' </summary>
    Dim bqd As Boolean = False
    ''' <summary>
    ''' Record id of the keyword being edited, taken from the Tag of Grid1 column 0; an empty value
    ''' makes the next save call bgjty.Add first.
    ''' </summary>
    Dim bid As String
    Dim bgset As New SetGrid.SetGrid

    ''' <summary>
    ''' Read as Bsxset(Grid2), it yields the property string of the sheet; assigned, it fills the
    ''' sheet from such a string. GetPro单个属性 reads one named property out of a stored string.
    ''' </summary>
    Dim Bsxset As New clas属性读写("")
    Dim bjlRow As Int32 'grid1的上一个选定行，用于grid2中值改编时，用于grid1的保存和修改
    ''' <summary>
    ''' The rule selected in ComboBox1 as its own accessor, created only when the combo has text;
    ''' its column settings feed the column choices in Grid2.
    ''' </summary>
    Dim bty As TongYong.TongYongData
    Private Sub Frmgj关键字定义_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bjlRow = 0
        Grid1.ExtendLastCol = True
        Grid2.ExtendLastCol = True
        ' Column 0 holds the record id in its Tag, so it is hidden rather than removed.
        Grid1.Column(0).Visible = False
        Grid2.Column(0).Visible = False


        Grid2.Cell(0, 1).Text = "属性名称"
        Grid2.Cell(0, 2).Text = "值"
        Grid2.Cols = 3
        ' Grid1 is only a picker; edits go through the text boxes and Grid2.
        Grid1.Locked = True

        SetShuXingGrid()

        Dim xitongcla As New gl.xitongclas
        xitongcla.GuiZeBiaoTocob规则表(ComboBox1, "")

        ' Single quotes are doubled so a rule name stays inside the SQL literal, e.g. A'B becomes
        ' guizename='A''B'.
        bgjty.Col(TongYong.TongYongData.sx属性.规则名称) = "guizename='" & Replace(ComboBox1.Text, "'", "''") & "'"
        If ComboBox1.Text <> "" Then
            bty = New TongYong.TongYongData(ComboBox1.Text)
        End If
        meshow()

        ' Set last, so the SelectedIndexChanged raised while ComboBox1 was being filled is
        ' ignored.
        bqd = True

    End Sub
    ''' <summary>
    ''' Rebuilds Grid2 for the checked type: it empties the sheet, has Bsxset write that type's
    ''' property names (type 1 to 4), and then gives selected value cells a combo editor. Values are
    ''' lost, so callers that are editing refill Grid2 from a stored string afterwards.
    ''' </summary>
    Private Sub SetShuXingGrid()
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        ' Shrinking to 1 row and growing back to 20 discards the old names, values and cell types,
        ' leaving 19 blank property rows.
        Grid2.Rows = 1
        Grid2.Rows = 20

        If RadioButton1.Checked Then
            Bsxset.WShuXingName(Grid2, 1)
        End If
        If RadioButton2.Checked Then
            Bsxset.WShuXingName(Grid2, 2)
        End If
        If RadioButton3.Checked Then
            Bsxset.WShuXingName(Grid2, 3)
        End If
        If RadioButton4.Checked Then
            Bsxset.WShuXingName(Grid2, 4)
        End If

        Grid2.Column(1).Locked = True
        bgset.AutoFit自动调整列宽(Grid2)
        bgset.ColumnMask("值", Grid2) = 0
        ' A property listed below gets a combo editor whose items are filled on demand in
        ' Grid2_ComboDropDown; any other name stays a plain text cell.
        For k As Int32 = 1 To Grid2.Rows - 1
            Select Case Grid2.Cell(k, 1).Text
                Case "保存的数据库列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "Celltype"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "选择项目"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "得到的项目列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "选择时grid的text得到的项目列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "选择时grid的tag得到的项目列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "关联关键字字段"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "关联关键字字段取值"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "保存时的取值"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "编号规则"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "用户可修改"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                ' The number-of-digits value is typed directly as an integer with no decimals
                ' instead of being picked.
                Case "编号位数"
                    Grid2.Cell(k, 2).Mask = MaskEnum.IntegerMask
                    bgset.DecimalLength小数位数("值", Grid2, 0) = 0

                Case "编号方法"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "项目附加内容"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "日期初始显示"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "规则关键字"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "年保存的列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "月保存的列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "日保存的列"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox
                Case "特殊值"
                    Grid2.Cell(k, 2).CellType = CellTypeEnum.ComboBox


            End Select
        Next
        Grid2.Column(1).Locked = True
        Grid2.DisplayFocusRect = False

        Grid2.Column(0).Visible = False
        ' The header row is hidden and column 1 locked, so only the values can be changed.
        Grid2.Row(0).Visible = False

        Grid2.ExtendLastCol = True
    End Sub
    ''' <summary>
    ''' Switching rules rebuilds bty, Grid2 and the filter, then reloads Grid1. bqd is cleared so
    ''' that a Grid1.EnterRow raised by the reload does not autosave into the previous rule's
    ''' record.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If bqd = True Then
            bqd = False
            If ComboBox1.Text <> "" Then
                bty = New TongYong.TongYongData(ComboBox1.Text)
            End If
            SetShuXingGrid()
            bgjty.Col(TongYong.TongYongData.sx属性.规则名称) = "guizename='" & Replace(ComboBox1.Text, "'", "''") & "'"
            meshow()
            bqd = True
        End If
    End Sub
    ''' <summary>
    ''' Fills Grid1 with the rule's keywords, then puts each record's shuxing string into the Tag of
    ''' the name cell with the same text. Each grid row scans every data row, so if two records
    ''' share a name, the last one's string wins. It then loads the selected row into the editor, or
    ''' switches to add mode when no row is selected.
    ''' </summary>
    Private Sub meshow()
        Dim k As Int32
        If ComboBox1.Text <> "" Then

            bgjty.showGrid(Grid1)
            Dim dt As New DataTable
            dt = bgjty.GetAllTab(False, "", 0)
            If Grid1.Rows > 1 Then
                For k = 1 To Grid1.Rows - 1
                    For Each r As DataRow In dt.Rows
                        If r("name").ToString = Grid1.Cell(k, 1).Text Then
                            Grid1.Cell(k, 1).Tag = r("shuxing").ToString
                        End If
                    Next
                Next
            End If

            ' Remembered as the previous row, so the next Grid1.EnterRow autosaves into this row.
            bjlRow = Grid1.Selection.FirstRow
            If bjlRow > 0 Then
                ' GroupBox1.Text is set only after the radio button below, so a CheckedChanged
                ' raised there refills Grid2 from the Tag only if the form was already in 修改 mode.
                Bsxset(Grid2) = Grid1.Cell(bjlRow, 1).Tag

                bid = Grid1.Cell(bjlRow, 0).Tag
                TextBox1.Text = bgjty.GBRow("name").ToString

                ' texing maps 文本 to button 1, 日期 to 2, 数学 to 3, 编号 to 4, and an empty value to 1;
                ' any other value leaves the buttons as they were.
                If bgjty.GBRow("texing").ToString = "文本" Then
                    RadioButton1.Checked = True
                ElseIf bgjty.GBRow("texing").ToString = "日期" Then
                    RadioButton2.Checked = True
                ElseIf bgjty.GBRow("texing").ToString = "数学" Then
                    RadioButton3.Checked = True
                ElseIf bgjty.GBRow("texing").ToString = "编号" Then
                    RadioButton4.Checked = True
                ElseIf bgjty.GBRow("texing").ToString = "" Then
                    RadioButton1.Checked = True
                End If
                GroupBox1.Text = "修改"
            Else
                bid = ""
                GroupBox1.Text = "新增"

            End If


        End If
    End Sub
    ''' <summary>
    ''' Saves the editor into GBRow, adding a record first when bid is empty, and writes the rule
    ''' name, the name, the Grid2 property string, the second name and the type. update returns an
    ''' empty string on success and an error message otherwise.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim z As String
        If ComboBox1.Text = "" Then
            MsgBox("没有指定存储规则", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        If bid = "" Then


            bgjty.Add()
        End If
        bgjty.GBRow("guizename") = ComboBox1.Text

        bgjty.GBRow("name") = TextBox1.Text
        bgjty.GBRow("shuxing") = Bsxset(Grid2)
        ' A blank second name copies the name and is also written back to TextBox3, so the box
        ' shows what was stored.
        If TextBox3.Text = "" Then
            TextBox3.Text = TextBox1.Text
        End If
        bgjty.GBRow("name2") = TextBox3.Text

        ' If no radio button is checked, texing keeps its previous value.
        If RadioButton1.Checked Then
            bgjty.GBRow("texing") = "文本"
        ElseIf RadioButton2.Checked Then
            bgjty.GBRow("texing") = "日期"
        ElseIf RadioButton3.Checked Then
            bgjty.GBRow("texing") = "数学"
        ElseIf RadioButton4.Checked Then
            bgjty.GBRow("texing") = "编号"
        End If

        z = bgjty.update("")

        If z <> "" Then
            MsgBox(z, MsgBoxStyle.Exclamation, "提示")
        ElseIf bid = "" Then
            ' The added record is loaded for editing, so a second save changes it instead of
            ' adding it again.
            bid = bgjty.bty.zjAddBid
            bgjty.edit(bid)
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected Grid1 row through bgjty.edit, which returns an empty string on success
    ''' and makes that record GBRow. The radio button is set before SetShuXingGrid so that the sheet
    ''' has the right type's names; the values then come from the record's shuxing field rather than
    ''' from the Tag. On failure the form returns to add mode and reloads Grid1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim j As String

        If Grid1.Selection.FirstRow > 0 Then

            ' A row without a record id in its Tag is ignored.
            If Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag <> "" Then
                j = bgjty.edit(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
                If j = "" Then

                    If bgjty.GBRow("texing").ToString = "文本" Then
                        RadioButton1.Checked = True
                    ElseIf bgjty.GBRow("texing").ToString = "日期" Then
                        RadioButton2.Checked = True
                    ElseIf bgjty.GBRow("texing").ToString = "数学" Then
                        RadioButton3.Checked = True
                    ElseIf bgjty.GBRow("texing").ToString = "编号" Then
                        RadioButton4.Checked = True
                    ElseIf bgjty.GBRow("texing").ToString = "" Then
                        RadioButton1.Checked = True
                    End If

                    SetShuXingGrid()
                    bid = Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag
                    TextBox1.Text = bgjty.GBRow("name").ToString
                    TextBox3.Text = bgjty.GBRow("name2").ToString
                    If TextBox3.Text = "" Then
                        TextBox3.Text = TextBox1.Text
                    End If
                    Bsxset(Grid2) = bgjty.GBRow("shuxing").ToString
                    GroupBox1.Text = "修改"
                Else
                    MsgBox(j, MsgBoxStyle.Exclamation, "提示")
                    bid = ""
                    GroupBox1.Text = "新增"
                    meshow()
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the mode changes; the text boxes and Grid2 keep their contents, so the next save adds a
    ''' new record holding whatever is currently entered.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        GroupBox1.Text = "新增"
        bid = ""
    End Sub

    ''' <summary>
    ''' Deletes the selected row's record by its id and, on success, puts the form in add mode; a
    ''' non-empty return from del is shown as an error.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim z As String
        If Grid1.Selection.FirstRow > 0 Then

            If Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag <> "" Then
                z = bgjty.del(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag, False, "", False, "")
                If z <> "" Then
                    MsgBox(z, MsgBoxStyle.Exclamation, "提示")
                Else
                    GroupBox1.Text = "新增"
                    bid = ""
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks a value just edited in Grid2. A chosen database column must be among the rule's
    ''' columns or it is blanked, and clearing 选择项目 blanks the three properties that depend on it.
    ''' bqd stops these writes from re-entering the check.
    ''' </summary>
    Private Sub Grid2_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid2.CellChange
        Dim z As String
        Dim sx As String
        If bqd = True Then
            bqd = False

            ' The values of five bty settings are joined into one comma list, with empty settings
            ' skipped by zifuLian; e.g. "a,b", "" and "c" give "a,b,c".
            z = zifuLian(bty.Col(TongYong.TongYongData.sx属性.存储表名), bty.Col(TongYong.TongYongData.sx属性.账套列))
            z = zifuLian(z, bty.Col(TongYong.TongYongData.sx属性.主体列))
            z = zifuLian(z, bty.Col(TongYong.TongYongData.sx属性.数学列))
            z = zifuLian(z, bty.Col(TongYong.TongYongData.sx属性.日期列))

            ' A non-empty list gets a leading comma, e.g. ",a,b,c", before it is searched.
            If z <> "" Then
                z = "," & z
            End If
            sx = Grid2.Cell(e.Row, 1).Text
            Select Case sx
                Case "保存的数据库列"
                    If Grid2.Cell(e.Row, 2).Text <> "" Then
                        If gllei.ts.Find串一含串二中的至少一值(z, Grid2.Cell(e.Row, 2).Text) = False Then
                            Grid2.Cell(e.Row, 2).Text = ""
                        End If
                    End If
                Case "选择项目"
                    If Grid2.Cell(e.Row, 2).Text = "" Then
                        ' Me(name) is the default ShuXing property, which writes the value cell of
                        ' the named property row.
                        Me("选择时grid的text得到的项目列") = ""
                        Me("选择时grid的tag得到的项目列") = ""
                        Me("关联关键字字段取值") = ""

                    End If


            End Select


            bqd = True
        End If

    End Sub

    Private Sub Grid2_ComboClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboClickEventArgs) Handles Grid2.ComboClick

    End Sub

    ''' <summary>
    ''' Fills the single shared combo editor, Grid2.ComboBox(0), with the choices for the row's
    ''' property just before it drops down. It is cleared first, so items left from another row
    ''' never remain. Column lists are read with ZuShu (the entry count) and QuShu(list, n), which
    ''' takes entries 1 to n.
    ''' </summary>
    Private Sub Grid2_ComboDropDown(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid2.ComboDropDown
        Dim j, z As Int32
        Dim s, s1, s2, s3 As String
        If ComboBox1.Text <> "" Then
            s = zifuLian(bty.Col(TongYong.TongYongData.sx属性.存储表名), bty.Col(TongYong.TongYongData.sx属性.账套列))
            s = zifuLian(s, bty.Col(TongYong.TongYongData.sx属性.主体列))
            s = zifuLian(s, bty.Col(TongYong.TongYongData.sx属性.数学列))
            s = zifuLian(s, bty.Col(TongYong.TongYongData.sx属性.日期列))
            If s <> "" Then
                s = "," & s
            End If
            Grid2.ComboBox(0).Items.Clear()
            Select Case Grid2.Cell(e.Row, 1).Text
                Case "保存的数据库列"
                    j = gllei.ts.ZuShu(s)
                    If j > 0 Then
                        For z = 1 To j
                            Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s, z))
                        Next
                    End If
                Case "规则关键字"
                    j = gllei.ts.ZuShu(s)
                    If j > 0 Then
                        For z = 1 To j
                            Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s, z))
                        Next
                    End If

                Case "Celltype"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("button")
                    Grid2.ComboBox(0).Items.Add("ComboBox")
                    Grid2.ComboBox(0).Items.Add("CheckBox")
                ' Offers every rule name in ComboBox1; the loop runs from 1 to Count, so the items
                ' are read at index z - 1.
                Case "选择项目"

                    For z = 1 To ComboBox1.Items.Count
                        Grid2.ComboBox(0).Items.Add(ComboBox1.Items(z - 1))
                    Next

                ' These three column lists come from the rule chosen in 选择项目, built the same way
                ' as s but without the leading comma.
                Case "选择时grid的text得到的项目列"
                    If Me("选择项目") <> "" Then
                        Dim cdt As New TongYong.TongYongData(Me("选择项目"))
                        s1 = zifuLian(cdt.Col(TongYong.TongYongData.sx属性.存储表名), cdt.Col(TongYong.TongYongData.sx属性.账套列))
                        s1 = zifuLian(s1, cdt.Col(TongYong.TongYongData.sx属性.主体列))
                        s1 = zifuLian(s1, cdt.Col(TongYong.TongYongData.sx属性.数学列))
                        s1 = zifuLian(s1, cdt.Col(TongYong.TongYongData.sx属性.日期列))
                        j = gllei.ts.ZuShu(s1)
                        If j > 0 Then
                            For z = 1 To j
                                Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s1, z))
                            Next
                        End If
                    End If


                Case "选择时grid的tag得到的项目列"
                    If Me("选择项目") <> "" Then
                        Dim adt As New TongYong.TongYongData(Me("选择项目"))
                        s2 = zifuLian(adt.Col(TongYong.TongYongData.sx属性.存储表名), adt.Col(TongYong.TongYongData.sx属性.账套列))
                        s2 = zifuLian(s2, adt.Col(TongYong.TongYongData.sx属性.主体列))
                        s2 = zifuLian(s2, adt.Col(TongYong.TongYongData.sx属性.数学列))
                        s2 = zifuLian(s2, adt.Col(TongYong.TongYongData.sx属性.日期列))
                        j = gllei.ts.ZuShu(s2)
                        If j > 0 Then
                            For z = 1 To j
                                Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s2, z))
                            Next
                        End If
                    End If

                ' Offers each keyword of the current rule twice, all as name.Text and then all as
                ' name.Tag; rows A and B give A.Text, B.Text, A.Tag, B.Tag. Nothing is offered
                ' when the first name is blank.
                Case "关联关键字字段"
                    If Grid1.Rows > 1 Then
                        If Grid1.Cell(1, 1).Text <> "" Then
                            For z = 1 To Grid1.Rows - 1
                                Grid2.ComboBox(0).Items.Add(Grid1.Cell(z, 1).Text & ".Text")
                            Next
                            For z = 1 To Grid1.Rows - 1
                                Grid2.ComboBox(0).Items.Add(Grid1.Cell(z, 1).Text & ".Tag")
                            Next
                        End If
                    End If

                Case "关联关键字字段取值"

                    If Me("选择项目") <> "" Then

                        Dim dt As New TongYong.TongYongData(Me("选择项目"))
                        s3 = zifuLian(dt.Col(TongYong.TongYongData.sx属性.存储表名), dt.Col(TongYong.TongYongData.sx属性.账套列))
                        s3 = zifuLian(s3, dt.Col(TongYong.TongYongData.sx属性.主体列))
                        s3 = zifuLian(s3, dt.Col(TongYong.TongYongData.sx属性.数学列))
                        s3 = zifuLian(s3, dt.Col(TongYong.TongYongData.sx属性.日期列))
                        j = gllei.ts.ZuShu(s3)
                        If j > 0 Then
                            For z = 1 To j
                                Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s3, z))
                            Next
                        End If
                    End If

                Case "保存时的取值"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("Text")
                    Grid2.ComboBox(0).Items.Add("Tag")
                Case "用户可修改"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("可以")
                    Grid2.ComboBox(0).Items.Add("不可以")
                ' Unlike the other fixed lists, this one has no blank first entry, so a numbering
                ' rule cannot be cleared from the list.
                Case "编号规则"
                    Grid2.ComboBox(0).Items.Add("自动账套编号")
                    Grid2.ComboBox(0).Items.Add("自动主体编号")
                    Grid2.ComboBox(0).Items.Add("自动年编号")
                    Grid2.ComboBox(0).Items.Add("自动月编号")
                    Grid2.ComboBox(0).Items.Add("自动日编号")
                    Grid2.ComboBox(0).Items.Add("手动编号")

                Case "编号方法"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("补充")
                    Grid2.ComboBox(0).Items.Add("递增")
                ' The choices depend on the 选择项目 value: 项目明细维护 lists XiangMu rows as "Bid
                ' XiangMuName", 公共标记设置 gives one fixed choice, and any other value leaves the list
                ' empty.
                Case "项目附加内容"
                    If bgset.FindColTextForColzhi找指定列返回定列值(Grid2, 1, "选择项目", 2) = "项目明细维护" Then
                        Dim bm As New XiangMu
                        Dim dt As New DataTable

                        dt = bm.GetTab

                        Grid2.ComboBox(0).Items.Add("")
                        If dt.Rows.Count > 0 Then
                            For z = 0 To dt.Rows.Count - 1
                                Grid2.ComboBox(0).Items.Add(dt.Rows(z)("Bid").ToString & " " & dt.Rows(z)("XiangMuName").ToString)
                            Next
                        End If
                    ElseIf bgset.FindColTextForColzhi找指定列返回定列值(Grid2, 1, "选择项目", 2) = "公共标记设置" Then
                        Grid2.ComboBox(0).Items.Add("")
                        Grid2.ComboBox(0).Items.Add("成本管理账户")
                    End If
                Case "日期初始显示"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("登陆日期")
                    Grid2.ComboBox(0).Items.Add("服务器日期")
                    Grid2.ComboBox(0).Items.Add("本机日期")
                Case "年保存的列"
                    j = gllei.ts.ZuShu(s)
                    If j > 0 Then
                        For z = 1 To j
                            Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s, z))
                        Next
                    End If
                Case "月保存的列"
                    j = gllei.ts.ZuShu(s)
                    If j > 0 Then
                        For z = 1 To j
                            Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s, z))
                        Next
                    End If

                Case "日保存的列"
                    j = gllei.ts.ZuShu(s)
                    If j > 0 Then
                        For z = 1 To j
                            Grid2.ComboBox(0).Items.Add(gllei.ts.QuShu(s, z))
                        Next
                    End If

                Case "特殊值"
                    Grid2.ComboBox(0).Items.Add("")
                    Grid2.ComboBox(0).Items.Add("账套号")
                    Grid2.ComboBox(0).Items.Add("主体号")
                    Grid2.ComboBox(0).Items.Add("随机号")
                    Grid2.ComboBox(0).Items.Add("bid列")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Default property that reads or writes a Grid2 value by its property name. An empty name
    ''' reads as "" and is ignored on write, and writing an unknown name changes nothing, because
    ''' FindTextForRow must return a data row above 0.
    ''' </summary>
    Default Public Property ShuXing(ByVal name As String) As String

        Get
            Dim j As String = ""

            If name <> "" Then


                j = bgset.FindColTextForColzhi找指定列返回定列值(Grid2, 1, name, 2) '得到指定属性的值
            Else
            End If
            Return j
        End Get
        Set(ByVal Value As String) '赋值指定属性的值
            Dim z As Int32
            If name <> "" Then
                z = bgset.FindTextForRow(Grid2, "属性名称", name, True)
                If z > 0 Then
                    Grid2.Cell(z, 2).Text = Value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Joins two comma-list fragments without a stray comma: ("a","") gives "a", ("","b") gives
    ''' "b", ("a","b") gives "a,b", and ("","") gives "".
    ''' </summary>
    Private Function zifuLian(ByVal z1 As String, ByVal z2 As String) As String
        Dim z As String = ""
        If z1 = "" Then
            z = z2
        ElseIf z2 = "" Then
            z = z1
        Else
            z = z1 & "," & z2

        End If
        Return z
    End Function

    Private Sub Grid2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.Load

    End Sub

    Private Sub Grid2_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid2.RowColChange
        ' TextBox2 follows the current Grid2 row, showing the Tag of its property name cell.
        TextBox2.Text = Grid2.Cell(e.Row, 1).Tag
    End Sub

    ''' <summary>
    ''' Runs when the selection moves to another Grid1 row. In edit mode it first saves the previous
    ''' row, storing the sheet's string in that row's Tag and calling Button1_Click while GBRow is
    ''' still that record. It then loads the new row through its Tag and Button2_Click.
    ''' </summary>
    Private Sub Grid1_EnterRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.EnterRowEventArgs) Handles Grid1.EnterRow

        'grid1资料改变时，自动保存
        If bqd = True Then
            bqd = False

            If bjlRow > 0 And GroupBox1.Text = "修改" Then

                ' The previous row may no longer exist after Grid1 was reloaded, so its index is
                ' checked against the current row count.
                If bjlRow > 0 And bjlRow <= Grid1.Rows - 1 Then
                    Grid1.Cell(bjlRow, 1).Tag = Bsxset(Grid2)
                    Button1_Click(Sender, e)
                End If
            End If

            If e.Row > 0 Then


                ' When the new row has no record id, Button2_Click does nothing, so this line
                ' alone fills Grid2; otherwise Button2_Click rebuilds Grid2 from the database
                ' record.
                Bsxset(Grid2) = Grid1.Cell(e.Row, 1).Tag

                Button2_Click(Sender, e)
            End If
            bqd = True


        End If

        ' Updated even while bqd is False, so the next row change saves the right row.
        bjlRow = e.Row
    End Sub

    Private Sub Grid1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub


    ''' <summary>
    ''' Changing the type rebuilds Grid2 with that type's names; in edit mode the selected row's
    ''' stored string is loaded again, so values whose names still exist reappear. WinForms raises
    ''' CheckedChanged on both the button being cleared and the one being checked, so this rebuild
    ''' runs for each of them.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        SetShuXingGrid()
        If GroupBox1.Text = "修改" Then
            If Grid1.Selection.FirstRow > 0 Then
                Bsxset(Grid2) = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag
            End If

        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        SetShuXingGrid()
        If GroupBox1.Text = "修改" Then
            If Grid1.Selection.FirstRow > 0 Then
                Bsxset(Grid2) = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag
            End If

        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        SetShuXingGrid()
        If GroupBox1.Text = "修改" Then
            If Grid1.Selection.FirstRow > 0 Then
                Bsxset(Grid2) = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag
            End If

        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        SetShuXingGrid()
        If GroupBox1.Text = "修改" Then
            If Grid1.Selection.FirstRow > 0 Then
                Bsxset(Grid2) = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag

            End If
        End If
        ' Only the 编号 type also unlocks the value column and the combo editor.
        Grid2.Column(2).Locked = False
        Grid2.ComboBox(0).Locked = False
    End Sub

    ''' <summary>
    ''' Shows the result of the JianCe rule check in a text viewer dialog.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim cform As New JiBenXinXi.Formtext文本查看
        cform.TextBox1.Text = JianCe()
        cform.ShowDialog()
    End Sub
    ''' <summary>
    ''' Message accumulator: the first non-empty assignment starts the text, and later ones are
    ''' appended after gllei.ts.H回车, while empty values are ignored. Assigning "x", then "", then
    ''' "y" gives "x", H回车, "y".
    ''' </summary>
    Private Property ZiFu字符连接() As String
        Get
            Return bJLjianCeHanShu
        End Get
        Set(ByVal Value As String)
            If bJLjianCeHanShu = "" Then
                bJLjianCeHanShu = Value
            ElseIf Value <> "" Then
                bJLjianCeHanShu = bJLjianCeHanShu & gllei.ts.H回车 & Value
            End If

        End Set
    End Property
    ''' <summary>
    ''' Backing text for ZiFu字符连接, reset at the start of each JianCe.
    ''' </summary>
    Dim bJLjianCeHanShu As String
    ''' <summary>
    ''' Checks the chosen rule and returns one message per line. It reads the rule's keywords
    ''' through its own accessor, cty, so bgjty's filter and current record are left alone. It
    ''' gathers every column the keywords save into, reports the 账套列 and 存储表名 columns that del串内容
    ''' leaves uncovered, and reports a missing 账套号 or 主体号 keyword.
    ''' </summary>
    Private Function JianCe() As String
        bJLjianCeHanShu = ""
        Dim syf As String = "'"
        Dim cty As New TongYong.TongYongData("存储规则关键字表")
        Dim bzhangtaoliemingcheng As String = "", bzhutiliemingcheng As String = ""
        Dim dt As DataTable
        Dim x, bziduanlie, shuxingzhi, baocunzifuchuan, teshuzhi As String
        Dim j As Int32
        If ComboBox1.Text <> "" Then
            cty.Col(TongYong.TongYongData.sx属性.规则名称) = "guizename='" & Replace(ComboBox1.Text, "'", "''") & "'"

            dt = New DataTable
            dt = cty.GetAllTab(False, "", 0)

            If dt.Rows.Count = 0 Then
                ZiFu字符连接 = "没有设置字段"
            End If
            bziduanlie = ""

            ' bziduanlie collects the saved columns in record order. A date keyword with year
            ' column "y", an empty month column, day column "d" and a database column "c" adds
            ' "y,d,c".
            For j = 0 To dt.Rows.Count - 1
                If dt.Rows(j)("texing").ToString = "日期" Then
                    x = Bsxset.GetPro单个属性(dt.Rows(j)("shuxing").ToString, "年保存的列")
                    If x <> "" Then
                        If bziduanlie = "" Then
                            bziduanlie = x
                        Else
                            bziduanlie = bziduanlie & "," & x
                        End If

                    End If
                    x = Bsxset.GetPro单个属性(dt.Rows(j)("shuxing").ToString, "月保存的列")
                    If x <> "" Then
                        If bziduanlie = "" Then
                            bziduanlie = x
                        Else
                            bziduanlie = bziduanlie & "," & x
                        End If
                    End If
                    x = Bsxset.GetPro单个属性(dt.Rows(j)("shuxing").ToString, "日保存的列")
                    If x <> "" Then
                        If bziduanlie = "" Then
                            bziduanlie = x
                        Else
                            bziduanlie = bziduanlie & "," & x
                        End If
                    End If

                End If
                shuxingzhi = Bsxset.GetPro单个属性(dt.Rows(j)("shuxing").ToString, "保存的数据库列")

                If shuxingzhi <> "" Then
                    If bziduanlie = "" Then
                        bziduanlie = shuxingzhi
                    Else
                        bziduanlie = bziduanlie & "," & shuxingzhi
                    End If


                End If
                ' Only text keywords, or keywords with no type, can mark the 账套号 or 主体号 keyword
                ' through their 特殊值 property.
                If dt.Rows(j)("texing").ToString = "文本" Or dt.Rows(j)("texing").ToString = "" Then
                    teshuzhi = Bsxset.GetPro单个属性(dt.Rows(j)("shuxing").ToString, "特殊值")
                    If teshuzhi = "账套号" Then
                        bzhangtaoliemingcheng = dt.Rows(j)("name").ToString
                    End If
                    If teshuzhi = "主体号" Then
                        bzhutiliemingcheng = dt.Rows(j)("name").ToString
                    End If

                End If

            Next


            baocunzifuchuan = bty.Col(TongYong.TongYongData.sx属性.账套列)
            If bty.Col(TongYong.TongYongData.sx属性.存储表名) <> "" Then
                baocunzifuchuan = baocunzifuchuan & "," & bty.Col(TongYong.TongYongData.sx属性.存储表名)
            End If

            If gllei.ts.del串内容(baocunzifuchuan, bziduanlie) <> "" Then
                ZiFu字符连接 = "不为空字段 ：" & gllei.ts.del串内容(baocunzifuchuan, bziduanlie) & " 没有指定"
            End If

        End If
        ' These checks run even when no rule is chosen, so an empty ComboBox1 yields both
        ' messages.
        If bzhangtaoliemingcheng = "" Then
            ZiFu字符连接 = "没有指定账套列"
        End If
        If bzhutiliemingcheng = "" Then
            ZiFu字符连接 = "没有指定主体列"
        End If
        syf = ZiFu字符连接
        Return syf
    End Function
End Class
