''' <summary>
''' Turns a report template row into a three-row filter grid on a FlexCell grid handed to the
''' constructor, then turns the user's picks back into a condition string. show条件查询 parses the
''' template's condition items into BTabGrid, one row per column name, and grid column c always
''' pairs with BTabGrid row c-1. Grid row 0 shows the name, row 1 the mode (常规 or 分类) and row 2 the
''' chosen value, with a hidden column 0 and a final 条件叠加 checkbox column. The grid event handlers
''' keep BTabGrid's 常规值 and 分类值 in step with what the user types, picks from the shared drop-down or
''' chooses in a lookup form. Wgridtotab写入 saves the previous values into bJiLuTab默认tab at the start
''' of each show, and WTabToGrid默认值到表格 restores them into the new grid. GetTiaoJian条件串 reads brow
''' and the grid that show条件查询 prepared, and the GX现在不可以进行刷新 flag is raised while code writes cells
''' so that CellChange does not treat those writes as user edits.
''' </summary>
Public Class TiaoJian条件选择For分汇总
    Dim bXML As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Private WithEvents Grid1 As New FlexCell.Grid
    ''' <summary>
    ''' Template row given to show条件查询; GetTiaoJian条件串 reads its tiaoJianxiangmu and quanxian
    ''' columns again, so it returns empty until a row has been shown.
    ''' </summary>
    Dim brow As DataRow
    Dim gllei As New gl.gl(True)
    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Text of the value cell when it was entered (set in Grid1_RowColChange); with 条件叠加 ticked,
    ''' new picks are joined onto it.
    ''' </summary>
    Dim NowText As String
    ''' <summary>
    ''' While True, Grid1_CellChange ignores every change; the code raises it around its own writes
    ''' to cells.
    ''' </summary>
    Public GX现在不可以进行刷新 As Boolean = False
    ''' <summary>
    ''' Remembered values per column name (name, cg = 常规 value, fl = 分类 value, LeiorZhi = mode); it
    ''' is created on first use and kept across show条件查询 calls.
    ''' </summary>
    Dim bJiLuTab默认tab As DataTable

    Dim bCXFLlei As New CX查询预制条件的整理
    ''' <summary>
    ''' One row per condition column: its name, the fixed 常规 list, the 分类 list, the current mode,
    ''' and one stored value per mode.
    ''' </summary>
    Dim BTabGrid As New DataTable
    ''' <summary>
    ''' Table passed to GetFenLeitoMingXi分类到明细; GetTiaoJian条件串 loads it only when some column is in
    ''' 分类 mode.
    ''' </summary>
    Dim BXjlYhSettab As New DataTable
    ''' <summary>
    ''' Returns a message when the template row is missing or has no condition items; otherwise it
    ''' falls off the end and returns Nothing, which is the default for a String function with no
    ''' Return.
    ''' </summary>
    Public Function show条件查询(ByVal grow As DataRow) As String
        Dim callGridWidth As Integer
        Dim callGridHei As Integer
        ' Runs before BTabGrid is replaced, so the values of the previous show are saved into
        ' bJiLuTab默认tab instead of being lost.
        Wgridtotab写入()
        BTabGrid = New DataTable
        Grid1.LockButton = True
        ' The flag stays raised during the whole build, so the many cell writes below never reach
        ' XGGridCellChage.
        GX现在不可以进行刷新 = True
        brow = grow
        NowText = ""
        If brow Is Nothing Then Return ("指定的模板不存在")

        Dim TiaojianStr As String = brow("tiaoJianxiangmu").ToString

        If TiaojianStr = "" Then Return ("没有设置保存关键字")

        BTabGrid = gllei.GetNewDateTableStrOrDouble新表("数列名,常规下拉内容,分类下拉内容,当前显示的项,常规值,分类值", "")

        Dim qian As String = ""

        Dim Num As String
        Num = gllei.ts.ZuShu(TiaojianStr)

        Dim tstr As New TextSet.ZhiFu任意字符分段("&")
        Dim C As Integer
        For C = 1 To Num
            ' qian collects the part before & of each template item; each entry of qian later
            ' becomes one BTabGrid row and one grid column.
            qian = gllei.ts.AddTextTo串中无就增加(qian, Trim(tstr.QuShu(gllei.ts.QuShu(TiaojianStr, C), 1)))
        Next
        Num = gllei.ts.ZuShu(qian)
        Dim Ctitle As Integer
        Dim rowtrnew As DataRow

        For Ctitle = 1 To Num
            rowtrnew = BTabGrid.NewRow
            rowtrnew("数列名") = gllei.ts.QuShu(qian, Ctitle)
            BTabGrid.Rows.Add(rowtrnew)
        Next
        ' The quanxian column holds XML from which the current user's 默认保存项 attribute is read.
        bXML.GText = brow("quanxian").ToString

        Dim ru As String
        ru = bXML.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
        ' The user's saved items are added only after qian was built, so they can add list values
        ' and 分类 rules but never add columns.
        If ru <> "" Then TiaojianStr = gllei.ts.AddTextto串1中增加串2(TiaojianStr, ru)

        Dim ChengzuxuanzheStr As String = ""
        Dim ZuZhi As String
        ' Only when some item has the form name&value: each such value is added to the 常规下拉内容 of
        ' the row with the same name, giving that column a fixed drop-down list, e.g. items 部门&销售
        ' and 部门&财务 give column 部门 the list 销售, 财务.
        If InStr(TiaojianStr, "&") > 0 Then
            For C = 1 To gllei.ts.ZuShu(TiaojianStr)
                If InStr(gllei.ts.QuShu(TiaojianStr, C), "&") > 0 Then
                    ZuZhi = tstr.QuShu(gllei.ts.QuShu(TiaojianStr, C), 1)
                    ChengzuxuanzheStr = gllei.ts.AddTextTo串中无就增加(ChengzuxuanzheStr, ZuZhi)
                End If
            Next
            For C = 1 To gllei.ts.ZuShu(TiaojianStr)

                Dim Zuzhiming As String
                Zuzhiming = tstr.QuShu(gllei.ts.QuShu(TiaojianStr, C), 1)
                For Ctitle = 0 To BTabGrid.Rows.Count - 1
                    If BTabGrid.Rows(Ctitle)("数列名").ToString = Zuzhiming Then
                        BTabGrid.Rows(Ctitle)("常规下拉内容") = gllei.ts.AddTextTo串中无就增加(BTabGrid.Rows(Ctitle)("常规下拉内容").ToString, tstr.QuShu(gllei.ts.QuShu(TiaojianStr, C), 2))
                    End If
                Next
            Next
        End If

        Dim Csj分类 As String
        For Ctitle = 1 To BTabGrid.Rows.Count
            ' The 分类 list for each column comes from GetYZTj条件for约束用户; an empty answer leaves
            ' 分类下拉内容 null, and that is what keeps Grid1_Click from switching the column to 分类.
            Csj分类 = bCXFLlei.GetYZTj条件for约束用户(TiaojianStr, BTabGrid.Rows(Ctitle - 1)("数列名").ToString, "")
            If Csj分类 <> "" Then BTabGrid.Rows(Ctitle - 1)("分类下拉内容") = Csj分类
        Next

        Grid1.AutoRedraw = False

        Grid1.Cols = 1
        Grid1.Rows = 1
        Num = gllei.ts.ZuShu(qian)

        ' Layout: 3 rows (name, mode, value) and count+2 columns, i.e. hidden column 0, condition
        ' columns 1..Num, and the checkbox column Num+1.
        Grid1.Rows = 3
        Grid1.Cols = BTabGrid.Rows.Count + 2
        ' Must run after Cols is set, because it writes row 2 cells and acts only when Cols > 2,
        ' and before the loop below, which reads the 当前显示的项 it may restore.
        WTabToGrid默认值到表格()
        Grid1.Column(0).Visible = False

        For C = 1 To Num
            Grid1.Cell(0, C).Text = BTabGrid.Rows(C - 1)("数列名").ToString

            ' A column with no restored mode starts in 常规.
            If BTabGrid.Rows(C - 1)("当前显示的项").ToString = "" Then
                Grid1.Cell(1, C).Text = "常规"
                BTabGrid.Rows(C - 1)("当前显示的项") = "常规"
            Else
                Grid1.Cell(1, C).Text = BTabGrid.Rows(C - 1)("当前显示的项").ToString
            End If
            Grid1.Cell(1, C).Locked = True
        Next

        Grid1.Cell(0, Grid1.Cols - 1).Text = "条件叠加"


        ' Rows 1 and 2 of the last column are merged into one checkbox cell; XGGridCellChage reads
        ' its state from cell (1, Cols-1), where "1" means ticked.
        bgset.Rang合并(Grid1, 1, Num + 1, 2, Num + 1) = "条件叠加"
        Grid1.Column(Num + 1).CellType = FlexCell.CellTypeEnum.CheckBox

        Grid1.DisplayFocusRect = False

        Dim jishu As Integer
        jishu = gllei.ts.ZuShu(ChengzuxuanzheStr)
        ' Sets each value cell's type and shows the stored value for its mode.
        For C = 1 To Num
            setCol显示(C)

        Next

        For C = 1 To Num + 1
            Grid1.Cell(1, C).Alignment = CType(8, FlexCell.AlignmentEnum)
            Grid1.Cell(1, C).FontBold = True
            Grid1.Cell(1, C).FontSize = 15
            Grid1.Cell(0, C).FontSize = 15
            Grid1.Cell(2, C).FontSize = 15
        Next
        Grid1.Row(0).Height = 30
        Grid1.Row(1).Height = 30
        Grid1.Row(2).Height = 30

        bgset.AutoFit自动调整列宽(Grid1)

        ' Each condition column is at least 60 wide; the grid control is sized to the sum plus the
        ' checkbox column and a 5-pixel margin, so it shows with no scrolling.
        For C = 1 To Num
            If Grid1.Column(C).Width < 60 Then Grid1.Column(C).Width = 60
            callGridWidth += Grid1.Column(C).Width
        Next
        callGridWidth += 5 + Grid1.Column(Num + 1).Width
        Me.Grid1.Width = callGridWidth
        Grid1.Range(1, 1, 1, 1).SelectCells()
        Grid1.ComboBox(0).Locked = True

        ' Height is likewise the sum of the three row heights plus 5.
        For C = 0 To Grid1.Rows - 1
            callGridHei += Grid1.Row(C).Height
        Next
        Me.Grid1.Height = callGridHei + 5
        Grid1.AutoRedraw = True

        Grid1.Refresh()
        GX现在不可以进行刷新 = False

    End Function
    ''' <summary>
    ''' Sets the type of the value cell (row 2) of grid column colshu from BTabGrid row colshu-1. In
    ''' 常规 mode it is a drop-down when the column has a fixed list or is named 年, 月, 日 or 季
    ''' (Grid1_ComboDropDown fills those), otherwise a button handled by Grid1_ButtonClick; in 分类
    ''' mode it is always a drop-down. The value stored for that mode is then shown.
    ''' </summary>
    Private Sub setCol显示(ByVal colshu As Integer)
        If BTabGrid Is Nothing Then Exit Sub
        If BTabGrid.Rows.Count <= 0 Then Exit Sub
        If BTabGrid.Rows(colshu - 1)("当前显示的项").ToString = "常规" Then

            If BTabGrid.Rows(colshu - 1)("常规下拉内容").ToString <> "" Then

                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox

            ElseIf BTabGrid.Rows(colshu - 1)("数列名").ToString = "年" Then
                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox

            ElseIf BTabGrid.Rows(colshu - 1)("数列名").ToString = "月" Then
                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox

            ElseIf BTabGrid.Rows(colshu - 1)("数列名").ToString = "日" Then
                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox

            ElseIf BTabGrid.Rows(colshu - 1)("数列名").ToString = "季" Then
                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox
            Else
                Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.Button
            End If
            Grid1.Cell(2, colshu).Text = BTabGrid.Rows(colshu - 1)("常规值").ToString
        End If
        If BTabGrid.Rows(colshu - 1)("当前显示的项").ToString = "分类" Then
            Grid1.Cell(2, colshu).CellType = FlexCell.CellTypeEnum.ComboBox
            Grid1.Cell(2, colshu).Text = BTabGrid.Rows(colshu - 1)("分类值").ToString
        End If
    End Sub
    ''' <summary>
    ''' Saves the current BTabGrid values into bJiLuTab默认tab keyed by column name: a matching entry
    ''' gets 常规值, 分类值 and mode overwritten, and any other name is added as a new entry.
    ''' </summary>
    Private Sub Wgridtotab写入()
        ' On first use the table is seeded with 年, 月, 日 and 核算主体 in 常规 mode, with values from the
        ' global settings, so those columns start with them on the first show.
        If bJiLuTab默认tab Is Nothing Then
            bJiLuTab默认tab = New DataTable
            bJiLuTab默认tab = gllei.GetNewDateTableStrOrDouble新表("name,cg,fl,LeiorZhi", "")
            Dim titlerrw0 As DataRow
            titlerrw0 = bJiLuTab默认tab.NewRow()
            titlerrw0("name") = "年"

            titlerrw0("cg") = gllei.gShezhi公设置.G_nian

            titlerrw0("LeiorZhi") = "常规"
            bJiLuTab默认tab.Rows.Add(titlerrw0)

            Dim titlerrw2 As DataRow
            titlerrw2 = bJiLuTab默认tab.NewRow()
            titlerrw2("name") = "月"
            titlerrw2("cg") = gllei.gShezhi公设置.G_Yue
            titlerrw2("LeiorZhi") = "常规"
            bJiLuTab默认tab.Rows.Add(titlerrw2)

            Dim titlerrw3 As DataRow
            titlerrw3 = bJiLuTab默认tab.NewRow()
            titlerrw3("name") = "日"
            titlerrw3("cg") = gllei.gShezhi公设置.G_ri
            titlerrw3("LeiorZhi") = "常规"
            bJiLuTab默认tab.Rows.Add(titlerrw3)

            Dim titlerrw As DataRow
            titlerrw = bJiLuTab默认tab.NewRow()
            titlerrw("name") = "核算主体"

            titlerrw("cg") = gllei.gShezhi公设置.G_ZhuTiName
            titlerrw("LeiorZhi") = "常规"
            bJiLuTab默认tab.Rows.Add(titlerrw)
        End If
        ' Right after construction BTabGrid is an empty table, so nothing is copied on the first
        ' call.
        If BTabGrid Is Nothing Then
        Else
            If BTabGrid.Rows.Count > 0 Then
                Dim C As Integer
                For C = 0 To BTabGrid.Rows.Count - 1
                    If BTabGrid.Rows(C)("数列名").ToString <> "" Then
                        Dim Z As Integer
                        Dim isn As Boolean = True
                        If bJiLuTab默认tab.Rows.Count > 0 Then
                            For Z = 0 To bJiLuTab默认tab.Rows.Count - 1

                                If bJiLuTab默认tab.Rows(Z)("name").ToString = BTabGrid.Rows(C)("数列名").ToString Then
                                    bJiLuTab默认tab.Rows(Z)("cg") = BTabGrid.Rows(C)("常规值").ToString
                                    bJiLuTab默认tab.Rows(Z)("fl") = BTabGrid.Rows(C)("分类值").ToString
                                    bJiLuTab默认tab.Rows(Z)("LeiorZhi") = BTabGrid.Rows(C)("当前显示的项").ToString

                                    isn = False

                                End If
                            Next

                        End If
                        ' isn stays True only when no remembered entry has this name.
                        If isn = True Then
                            Dim rowgllei As DataRow
                            rowgllei = bJiLuTab默认tab.NewRow
                            rowgllei("name") = BTabGrid.Rows(C)("数列名").ToString
                            rowgllei("cg") = BTabGrid.Rows(C)("常规值").ToString
                            rowgllei("fl") = BTabGrid.Rows(C)("分类值").ToString
                            rowgllei("LeiorZhi") = BTabGrid.Rows(C)("当前显示的项").ToString
                            bJiLuTab默认tab.Rows.Add(rowgllei)
                        End If

                    End If

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies remembered entries back into BTabGrid and row 2 of the grid by matching entry name to
    ''' 数列名: the entry at BTabGrid row z goes to grid column z+1. Entries with no matching column
    ''' are skipped, and a matched column takes the entry's mode. Without a drop-down list, the
    ''' saved value is used as it is.
    ''' </summary>
    Private Sub WTabToGrid默认值到表格()

        If bJiLuTab默认tab.Rows.Count > 0 Then
            If Grid1.Cols > 2 Then
                Dim C As Integer
                For C = 1 To bJiLuTab默认tab.Rows.Count
                    Dim lname As String
                    lname = bJiLuTab默认tab.Rows(C - 1)("LeiorZhi").ToString
                    If lname = "常规" Then
                        Dim z As Integer
                        For z = 0 To BTabGrid.Rows.Count - 1
                            If bJiLuTab默认tab.Rows(C - 1)("name").ToString = BTabGrid.Rows(z)("数列名").ToString Then
                                BTabGrid.Rows(z)("当前显示的项") = "常规"
                                If BTabGrid.Rows(z)("常规下拉内容").ToString <> "" Then

                                    Dim getstr As String

                                    getstr = BTabGrid.Rows(z)("常规下拉内容").ToString

                                    ' An empty remembered value clears both the cell and the
                                    ' stored value.
                                    If bJiLuTab默认tab.Rows(C - 1)("cg").ToString = "" Then
                                        Grid1.Cell(2, z + 1).Text = ""
                                        BTabGrid.Rows(z)("常规值") = DBNull.Value
                                    Else


                                        Dim tingg As String
                                        ' With a list present, the remembered value is kept only
                                        ' when jian减1后的2 of the list and the value returns empty;
                                        ' a non-empty result blanks the cell and sets 常规值 to null.
                                        tingg = gllei.ts.jian减1后的2(BTabGrid.Rows(z)("常规下拉内容").ToString, bJiLuTab默认tab.Rows(C - 1)("cg").ToString)

                                        Dim getstr2 As String
                                        If tingg <> "" Then
                                            getstr2 = ""
                                        Else
                                            getstr2 = bJiLuTab默认tab.Rows(C - 1)("cg").ToString
                                        End If

                                        Grid1.Cell(2, z + 1).Text = getstr2
                                        If getstr2 <> "" Then
                                            BTabGrid.Rows(z)("常规值") = getstr2
                                        Else
                                            BTabGrid.Rows(z)("常规值") = DBNull.Value

                                        End If
                                    End If
                                Else
                                    If bJiLuTab默认tab.Rows(C - 1)("cg").ToString <> "" Then
                                        Grid1.Cell(2, z + 1).Text = bJiLuTab默认tab.Rows(C - 1)("cg").ToString
                                        BTabGrid.Rows(z)("常规值") = bJiLuTab默认tab.Rows(C - 1)("cg").ToString
                                    Else
                                        Grid1.Cell(2, z + 1).Text = ""
                                        BTabGrid.Rows(z)("常规值") = DBNull.Value
                                    End If

                                End If

                            End If
                        Next
                    ElseIf lname = "分类" Then
                        Dim z As Integer
                        For z = 0 To BTabGrid.Rows.Count - 1
                            ' Same as the 常规 branch but for 分类下拉内容, fl and 分类值.
                            If bJiLuTab默认tab.Rows(C - 1)("name").ToString = BTabGrid.Rows(z)("数列名").ToString Then
                                BTabGrid.Rows(z)("当前显示的项") = "分类"
                                If BTabGrid.Rows(z)("分类下拉内容").ToString <> "" Then
                                    Dim getstr As String

                                    getstr = BTabGrid.Rows(z)("分类下拉内容").ToString

                                    If bJiLuTab默认tab.Rows(C - 1)("fl").ToString = "" Then
                                        Grid1.Cell(2, z + 1).Text = ""
                                        BTabGrid.Rows(z)("分类值") = DBNull.Value
                                    Else
                                        Dim tingg As String
                                        ' As for 常规: a non-empty result from jian减1后的2 drops the
                                        ' remembered 分类 value.
                                        tingg = gllei.ts.jian减1后的2(BTabGrid.Rows(z)("分类下拉内容").ToString, bJiLuTab默认tab.Rows(C - 1)("fl").ToString)

                                        Dim getstr2 As String
                                        If tingg <> "" Then
                                            getstr2 = ""
                                        Else
                                            getstr2 = bJiLuTab默认tab.Rows(C - 1)("fl").ToString
                                        End If

                                        Grid1.Cell(2, z + 1).Text = getstr2
                                        If getstr2 <> "" Then
                                            BTabGrid.Rows(z)("分类值") = getstr2
                                        Else
                                            BTabGrid.Rows(z)("分类值") = DBNull.Value
                                        End If
                                    End If
                                Else
                                    '是不是显示的是分类，如果显示分类，但是值，下拉内容没有
                                    If bJiLuTab默认tab.Rows(C - 1)("fl").ToString <> "" Then
                                        Grid1.Cell(2, z + 1).Text = bJiLuTab默认tab.Rows(C - 1)("fl").ToString
                                        BTabGrid.Rows(z)("分类值") = bJiLuTab默认tab.Rows(C - 1)("fl").ToString
                                    Else
                                        Grid1.Cell(2, z + 1).Text = ""
                                        BTabGrid.Rows(z)("分类值") = DBNull.Value
                                    End If
                                End If

                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Assigning the caller's grid to the WithEvents field moves every Handles Grid1 handler below
    ''' onto that grid.
    ''' </summary>
    Public Sub New(ByVal grid As FlexCell.Grid)


        Grid1 = grid
    End Sub

    ''' <summary>
    ''' Handles the button of value cells that are Button type, i.e. 常规 columns with no list and not
    ''' 年, 月, 日 or 季. The column header is split at ':' into a kind (part 1) and an item name (part
    ''' 2), a picker from JiBenXinXi.SelectGet is shown, and the picked row's display field becomes
    ''' the cell text and 常规值.
    ''' </summary>
    Private Sub Grid1_ButtonClick(ByVal Sender As Object, _
      ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        If Grid1.Cell(0, e.Col).Text <> "" Then
            Dim Tstr As New TextSet.ZhiFu任意字符分段(":")
            Dim C As Integer
            Dim str1 As String = ""

            Dim str As String
            ' A header with no ':' gives an empty item name, so no id is looked up and mxid stays
            ' empty.
            str = Tstr.QuShu(Grid1.Cell(0, e.Col).Text, 2)
            Dim mxid As String = ""
            If str <> "" Then
                Dim str2 As String
                str2 = Tstr.QuShu(Grid1.Cell(0, e.Col).Text, 1)

                If str2 = "项目明细维护" Then
                    Dim XMFLTAB As New DataTable

                    ' Single quotes are doubled so that a name containing ' does not end the SQL
                    ' string literal early; the lookup is limited to the current 账套 and 主体.
                    XMFLTAB = gllei.GetDataTable("select Bid,zhi1 from XiangMuFenLei where zhangtao='" & _
                     Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & _
                     "' and Zztid='" & Replace(gllei.gShezhi公设置.G_ZhuTi, "'", "''") & _
                     "' and XiangMuName='" & Replace(str, "'", "''") & _
                     "'")
                    ' With no matching item the picker is not opened and the cell is left
                    ' unchanged.
                    If XMFLTAB.Rows.Count = 0 Then
                        GX现在不可以进行刷新 = False

                        Exit Sub
                    End If
                    mxid = XMFLTAB.Rows(0)("bid").ToString

                    str1 = XMFLTAB.Rows(0)("zhi1").ToString
                ElseIf str2 = "账套级项目维护" Then
                    Dim XMFLTAB As New DataTable
                    XMFLTAB = gllei.GetDataTable("select Bid from zhangtaoxiangmu where zhangtao='" & _
                     Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & _
                     "'  and xiangmuname='" & Replace(str, "'", "''") & _
                     "'")
                    If XMFLTAB.Rows.Count = 0 Then
                        GX现在不可以进行刷新 = False
                        Exit Sub
                    End If
                    mxid = XMFLTAB.Rows(0)("bid").ToString

                End If

            End If

            Dim bselect As New JiBenXinXi.SelectGet(Tstr.QuShu(Grid1.Cell(0, e.Col).Text, 1), mxid)

            If str <> "" Then

                bselect.Gty.Col(TongYong.TongYongData.sx属性.数据对应列) = Tstr.QuShu(Grid1.Cell(0, e.Col).Text, 1) & " - " & str
                ' zhi1 is used only when SelectGet left 帮助前提条件 empty, so an existing setting wins.
                If bselect.Gty.Col(TongYong.TongYongData.sx属性.帮助前提条件) = "" Then
                    bselect.Gty.Col(TongYong.TongYongData.sx属性.帮助前提条件) = str1

                End If

            End If
            Dim W As DataRow

            ' The current cell text is passed to the picker; a Nothing result (no pick) leaves
            ' both cell and 常规值 as they were.
            W = bselect.Gty.ShowForm(Grid1.Cell(2, e.Col).Text)
            If W Is Nothing Then
            Else
                Grid1.Cell(2, e.Col).Text = W(bselect.Gty.Col(TongYong.TongYongData.sx属性.显示返回值字段)).ToString
                If Grid1.Cell(2, e.Col).Text <> "" Then
                    ' Grid column e.Col pairs with BTabGrid row e.Col - 1.
                    BTabGrid.Rows(e.Col - 1)("常规值") = Grid1.Cell(2, e.Col).Text
                Else
                    BTabGrid.Rows(e.Col - 1)("常规值") = DBNull.Value
                End If
            End If

        End If
    End Sub

    Private Sub Grid1_CellChange(ByVal Sender As Object, _
      ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange


        ' Skips changes made while code is writing cells.
        If GX现在不可以进行刷新 = True Then Return
        XGGridCellChage(e.Row, e.Col)


    End Sub
    ''' <summary>
    ''' Mirrors an edit of a value cell (row 2, columns 1 to Cols-2) into the active value of
    ''' BTabGrid: 常规值 in 常规 mode, otherwise 分类值, with empty text or &lt;全部&gt; stored as null. With
    ''' 条件叠加 ticked, a pick is joined onto NowText and written back, e.g. entering a cell holding A
    ''' and picking B stores AddTextto串1中增加串2(A, B); if NowText held &lt;全部&gt;, the pick replaces
    ''' it. Unticked, the pick simply replaces the value.
    ''' </summary>
    Private Sub XGGridCellChage(ByVal Row As Integer, ByVal Col As Integer)
        Dim callGridWidth As Integer
        Dim callGridHei As Integer
        If Row < 2 Then Exit Sub
        If Row = 2 Then
            If Col > 0 Then
                If Col < Grid1.Cols - 1 Then
                    If Grid1.Cell(1, Grid1.Cols - 1).Text = "1" Then '叠加


                        If Grid1.Cell(Row, Col).Text <> "" Then
                            ' Picking <全部> clears the column's condition and returns before the
                            ' resize below.
                            If Grid1.Cell(Row, Col).Text = "<全部>" Then
                                NowText = ""
                                If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                    BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value

                                Else

                                    BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value

                                End If

                                Exit Sub
                            ElseIf InStr(NowText, "<全部>") > 0 Then

                                ' The previous text held <全部>, so the new pick starts a fresh
                                ' value instead of being joined to it.
                                GX现在不可以进行刷新 = True
                                NowText = Grid1.Cell(Row, Col).Text
                                If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                    If Trim(Grid1.Cell(Row, Col).Text) <> "" Then
                                        BTabGrid.Rows(Col - 1)("常规值") = Trim(Grid1.Cell(Row, Col).Text)
                                    Else
                                        BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                                    End If
                                Else
                                    If Trim(Grid1.Cell(Row, Col).Text) <> "" Then
                                        BTabGrid.Rows(Col - 1)("分类值") = Trim(Grid1.Cell(Row, Col).Text)
                                    Else
                                        BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                                    End If

                                End If


                                GX现在不可以进行刷新 = False
                                Exit Sub
                            Else
                                ' The flag guards the write-back below: if writing the joined text
                                ' fires CellChange again, the handler returns at once instead of
                                ' joining the text a second time.
                                GX现在不可以进行刷新 = True
                                If NowText = "" Then
                                    NowText = Grid1.Cell(Row, Col).Text
                                Else
                                    NowText = gllei.ts.AddTextto串1中增加串2(NowText, Grid1.Cell(Row, Col).Text)
                                End If

                                If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                    If NowText <> "" Then
                                        BTabGrid.Rows(Col - 1)("常规值") = NowText
                                    Else
                                        BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                                    End If
                                Else
                                    If NowText <> "" Then
                                        BTabGrid.Rows(Col - 1)("分类值") = NowText
                                    Else
                                        BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                                    End If
                                End If
                                ' Shows the joined list so the next pick joins onto it.
                                Grid1.Cell(Row, Col).Text = NowText
                                GX现在不可以进行刷新 = False
                            End If
                        Else
                            ' A cleared cell clears the active value and resets the join base.
                            NowText = ""
                            If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                            Else
                                BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                            End If
                        End If
                    Else
                        ' Unticked mode: the cell text replaces the stored value; <全部> clears it.
                        If Grid1.Cell(Row, Col).Text <> "" Then
                            If Grid1.Cell(Row, Col).Text = "<全部>" Then
                                NowText = ""
                                If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                    BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                                Else
                                    BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                                End If
                                Exit Sub
                            End If
                            GX现在不可以进行刷新 = True
                            NowText = Grid1.Cell(Row, Col).Text
                            If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                If NowText <> "" Then
                                    BTabGrid.Rows(Col - 1)("常规值") = NowText
                                Else
                                    BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                                End If
                            Else
                                If NowText <> "" Then
                                    BTabGrid.Rows(Col - 1)("分类值") = NowText
                                Else
                                    BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                                End If
                            End If


                            Grid1.Cell(Row, Col).Text = NowText
                            GX现在不可以进行刷新 = False
                        Else
                            NowText = ""
                            If BTabGrid.Rows(Col - 1)("当前显示的项").ToString = "常规" Then
                                BTabGrid.Rows(Col - 1)("常规值") = DBNull.Value
                            Else
                                BTabGrid.Rows(Col - 1)("分类值") = DBNull.Value
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' After each handled edit every column, the checkbox one included, is refit with a 60
        ' minimum and the grid is resized to fit its contents.
        GX现在不可以进行刷新 = False
        bgset.AutoFit自动调整列宽(Grid1)
        Dim C As Integer

        callGridWidth = 0
        For C = 1 To Grid1.Cols - 1

            If Grid1.Column(C).Width < 60 Then Grid1.Column(C).Width = 60
            callGridWidth += Grid1.Column(C).Width
        Next
        callGridWidth += 5

        Me.Grid1.Width = callGridWidth
        For C = 0 To Grid1.Rows - 1
            callGridHei += Grid1.Row(C).Height
        Next
        Me.Grid1.Height = callGridHei + 5


    End Sub


    ''' <summary>
    ''' Clicking a mode cell in row 1 toggles the column between 常规 and 分类. Switching to 分类 happens
    ''' only when the column has a 分类 list, while switching back always goes to 常规. Each mode keeps
    ''' its own value in BTabGrid, so toggling shows 分类值 or 常规值 in row 2 without losing the other.
    ''' </summary>
    Private Sub Grid1_Click(ByVal Sender As Object, _
      ByVal e As System.EventArgs) Handles Grid1.Click
        Dim callGridWidth As Integer
        Dim callGridHei As Integer
        ' Raised first so that showing the other mode's stored value in row 2 is not taken as a
        ' user edit.
        GX现在不可以进行刷新 = True
        If Grid1.Selection.FirstRow = 1 Then
            If Grid1.Selection.FirstCol > 0 And Grid1.Selection.FirstCol < Grid1.Cols - 1 Then

                Dim CString As String

                CString = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text
                If CString = "常规" Then

                    If BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("分类下拉内容").ToString <> "" Then
                        BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("当前显示的项") = "分类"
                        Grid1.Cell(2, Grid1.Selection.FirstCol).Text = BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("分类值").ToString
                        ' Lowered before row 1 is written; XGGridCellChage ignores rows below 2
                        ' anyway.
                        GX现在不可以进行刷新 = False
                        Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = "分类"
                        Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox
                    End If
                Else

                    ' Any mode text other than 常规 switches back to 常规.
                    BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("当前显示的项") = "常规"
                    Grid1.Cell(2, Grid1.Selection.FirstCol).Text = BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("常规值").ToString
                    GX现在不可以进行刷新 = False
                    Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = "常规"
                    ' These type rules match setCol显示 and must be kept in step with it.
                    If BTabGrid.Rows(Grid1.Selection.FirstCol - 1)("常规下拉内容").ToString <> "" Then
                        Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox
                    Else
                        If Grid1.Cell(0, Grid1.Selection.FirstCol).Text = "年" Then
                            Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox

                        ElseIf Grid1.Cell(0, Grid1.Selection.FirstCol).Text = "月" Then
                            Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox

                        ElseIf Grid1.Cell(0, Grid1.Selection.FirstCol).Text = "日" Then
                            Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox

                        ElseIf Grid1.Cell(0, Grid1.Selection.FirstCol).Text = "季" Then
                            Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.ComboBox
                        Else
                            Grid1.Cell(2, Grid1.Selection.FirstCol).CellType = FlexCell.CellTypeEnum.Button
                        End If

                    End If
                End If
                ' Only the clicked column is refit; the grid width is then recomputed from all
                ' columns.
                Grid1.Column(Grid1.Selection.FirstCol).AutoFit()
                If Grid1.Column(Grid1.Selection.FirstCol).Width < 60 Then Grid1.Column(Grid1.Selection.FirstCol).Width = 60
                Dim C As Integer

                callGridWidth = 0
                For C = 1 To Grid1.Cols - 1

                    callGridWidth += Grid1.Column(C).Width
                Next
                callGridWidth += 5

                Me.Grid1.Width = callGridWidth
                For C = 0 To Grid1.Rows - 1
                    callGridHei += Grid1.Row(C).Height
                Next
                Me.Grid1.Height = callGridHei + 5
            End If
        End If
        GX现在不可以进行刷新 = False
    End Sub
    ''' <summary>
    ''' Fills the grid's single shared drop-down each time it opens, based on the column's mode in
    ''' row 1. &lt;全部&gt; is always first, and picking it clears the column's condition both in
    ''' XGGridCellChage and in ColGridToText.
    ''' </summary>
    Private Sub Grid1_ComboDropDown(ByVal Sender As Object, _
    ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid1.ComboDropDown
        Grid1.ComboBox(0).Items.Clear()
        Grid1.ComboBox(0).Items.Add("<全部>")
        Grid1.ComboBox(0).Locked = True

        Dim C As Integer


        Dim CGtext As String
        CGtext = Grid1.Cell(1, e.Col).Text
        If CGtext = "常规" Then
            If BTabGrid.Rows(e.Col - 1)("常规下拉内容").ToString <> "" Then
                Dim CGnum As Integer
                CGnum = gllei.ts.ZuShu(BTabGrid.Rows(e.Col - 1)("常规下拉内容").ToString)
                For C = 1 To CGnum

                    Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(BTabGrid.Rows(e.Col - 1)("常规下拉内容").ToString, C))

                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "年" Then

                ' 年 offers 2010 to 2039: C runs 1 to 30 and 2009 + C is listed; Trim removes the
                ' leading space that Str gives positive numbers.
                For C = 1 To 30

                    Grid1.ComboBox(0).Items.Add(Trim(Str(2009 + C)))

                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "月" Then

                ' 月, 日 and 季 give 1-12, 1-31 and 1-4; like 年, they apply only when the column has
                ' no fixed 常规 list.
                For C = 1 To 12

                    Grid1.ComboBox(0).Items.Add(Trim(Str(C)))

                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "日" Then

                For C = 1 To 31

                    Grid1.ComboBox(0).Items.Add(Trim(Str(C)))

                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "季" Then

                For C = 1 To 4

                    Grid1.ComboBox(0).Items.Add(Trim(Str(C)))

                Next
            End If
        ElseIf CGtext = "分类" Then
            ' In 分类 mode only the column's 分类 list is offered; with no list, only <全部> appears.
            If BTabGrid.Rows(e.Col - 1)("分类下拉内容").ToString <> "" Then
                Dim CGnum As Integer
                CGnum = gllei.ts.ZuShu(BTabGrid.Rows(e.Col - 1)("分类下拉内容").ToString)
                For C = 1 To CGnum

                    Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(BTabGrid.Rows(e.Col - 1)("分类下拉内容").ToString, C))

                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Delete clears the value cell of the first selected column when the selection is below the
    ''' header row and does not reach the checkbox column; only that one cell is cleared even when
    ''' several columns are selected.
    ''' </summary>
    Private Sub Grid1_KeyDown(ByVal Sender As Object, _
ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Delete

                If Grid1.Selection.FirstRow > 0 Then
                    If Grid1.Selection.FirstCol > 0 Then
                        If Grid1.Selection.LastCol <= Grid1.Cols - 2 Then
                            Grid1.Cell(2, Grid1.Selection.FirstCol).Text = ""
                        End If
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Stores the text of the value cell being entered as NowText, the base that XGGridCellChage
    ''' joins new picks onto when 条件叠加 is ticked.
    ''' </summary>
    Private Sub Grid1_RowColChange(ByVal Sender As Object, _
  ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange

        If e.Row = 2 Then
            If e.Col > 0 Then
                If e.Col < Grid1.Cols - 1 Then
                    NowText = Grid1.Cell(e.Row, e.Col).Text
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the final condition string from the template's items, then the user's saved defaults
    ''' from quanxian, then each condition column's items from ColGridToText, all joined with
    ''' AddTextto串1中增加串2.
    ''' </summary>
    Public Function GetTiaoJian条件串() As String
        If Grid1 Is Nothing Then Return ""
        If brow Is Nothing Then Return ""
        ' Cols <= 2 means the grid has only the hidden column and the checkbox column, so there
        ' are no conditions to add.
        If Grid1.Cols <= 2 Then Return ""

        Dim tiaojianStr As String


        tiaojianStr = brow("tiaoJianxiangmu").ToString
        bXML.GText = brow("quanxian").ToString

        Dim ru As String
        ru = bXML.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
        If ru <> "" Then tiaojianStr = gllei.ts.AddTextto串1中增加串2(tiaojianStr, ru)
        Dim C As Integer
        ' BXjlYhSettab is loaded at most once per call, and only when a column is in 分类 mode,
        ' since only ColGridToText's 分类 branch reads it.
        For C = 1 To Grid1.Cols - 2
            If Grid1.Cell(1, C).Text = "分类" Then
                BXjlYhSettab = bCXFLlei.GetYZtab("", "")
                Exit For
            End If
        Next
        For C = 1 To Grid1.Cols - 2

            tiaojianStr = gllei.ts.AddTextto串1中增加串2(tiaojianStr, Me.ColGridToText(C))
        Next

        Return (tiaojianStr)
    End Function
    ''' <summary>
    ''' Turns one column's value cell into name&amp;value items; empty text or &lt;全部&gt; returns
    ''' empty, so that column adds no condition.
    ''' </summary>
    Private Function ColGridToText(ByVal col As Integer) As String
        Dim result_Renamed As String
        result_Renamed = ""
        If Trim(Grid1.Cell(2, col).Text) = "" Then
            Return ""
        ElseIf Grid1.Cell(2, col).Text = "<全部>" Then
            Return ""
        Else

            Dim Num As Integer
            Num = gllei.ts.ZuShu(Grid1.Cell(2, col).Text)
            Dim TextStr As String

            TextStr = Grid1.Cell(0, col).Text
            ' In 常规 mode each part of the cell text becomes one item, e.g. column 部门 holding 销售
            ' and 财务 gives 部门&销售 and 部门&财务.
            If Grid1.Cell(1, col).Text = "常规" Then
                Dim C As Integer
                For C = 1 To Num
                    result_Renamed = gllei.ts.AddTextTo串中无就增加(result_Renamed, TextStr & "&" & Trim(gllei.ts.QuShu(Grid1.Cell(2, col).Text, C)))

                Next
            Else

                Dim getstr As String
                ' In 分类 mode the text, the column name and BXjlYhSettab go to
                ' GetFenLeitoMingXi分类到明细, and each part of its result becomes name&part; an empty
                ' result makes the column add nothing.
                getstr = bCXFLlei.GetFenLeitoMingXi分类到明细(Grid1.Cell(2, col).Text, TextStr, BXjlYhSettab)
                If getstr <> "" Then
                    Num = gllei.ts.ZuShu(getstr)
                    Dim C As Integer
                    For C = 1 To Num
                        result_Renamed = gllei.ts.AddTextTo串中无就增加(result_Renamed, TextStr & "&" & Trim(gllei.ts.QuShu(getstr, C)))

                    Next
                Else
                    Return ""
                End If

            End If
        End If
        Return result_Renamed
    End Function
End Class
