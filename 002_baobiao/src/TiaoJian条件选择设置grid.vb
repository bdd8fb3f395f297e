' Shows a set of report filter conditions on a FlexCell grid and turns the user's picks back into
' a condition string. show条件查询 builds the layout from a template row: row 0 holds the condition
' names and row 1 their values, column 0 is hidden, and the last column is the 条件叠加 checkbox. The
' dropdown, cell-change, key and button events then edit row 1, and GetTiaoJian条件串 reads it.
' Values picked earlier are kept in bJiLuTab默认tab between calls and used to pre-fill the next
' layout. GX现在不可以进行刷新 stays True while the grid is being rebuilt or written by code, so CellChange
' logic and outside refresh checks skip those moments.
Imports gl
Imports TextSet
Imports FlexCell
Imports JiBenXinXi
Imports TongYong
Imports SetGrid
Public Class TiaoJian条件选择设置grid
    ' bJiLuTab默认tab       记录默认的条件    给下拉选择框默认值         主要为了给人机交互方便
    Dim bXML As XMLfast类似 = New XMLfast类似("", "|<|>|#|;", "|#>>")
    ''' <summary>
    ''' Declared WithEvents so the handlers below fire on the grid passed to the constructor. The
    ''' class does not create its own grid.
    ''' </summary>
    WithEvents Grid1 As New Grid
    ''' <summary>
    ''' Template row from the last show条件查询 call. Its tiaoJianxiangmu and quanxian fields are read
    ''' again by GetTiaoJian条件串.
    ''' </summary>
    Dim brow As DataRow    '自己设置的行
    Dim gllei As New gl.gl(True)
    Dim bgset As New SetGrid.SetGrid()
    Dim NowText As String
    ''' <summary>
    ''' Public so other classes can test it. Each code path that sets it True sets it back to False
    ''' before returning.
    ''' </summary>
    Public GX现在不可以进行刷新 As Boolean = False  '给其他类的刷新查询检测的.
    ''' <summary>
    ''' A two-column name/value table (col1 = condition name, col2 = last value). It is created on
    ''' the first show and updated on later shows.
    ''' </summary>
    Dim bJiLuTab默认tab As DataTable
    ''' <summary>
    ''' Returns "" on success or an error message. Both early returns clear the busy flag first, so
    ''' it never stays set.
    ''' </summary>
    Public Function show条件查询(ByVal grow As DataRow) As String
        GX现在不可以进行刷新 = True
        brow = grow   '记录自己的行到本地.
        NowText = ""
        If brow Is Nothing Then
            GX现在不可以进行刷新 = False
            Return "指定的模板不存在"
        End If
        Dim sxName As String = brow("tiaoJianxiangmu").ToString()
        If sxName = "" Then
            GX现在不可以进行刷新 = False
            Return "没有设置保存关键字"
        End If
        ' First call only: seed defaults for 年, 月, 日 and 核算主体 from the global settings. Later
        ' calls save the current grid values instead.
        If bJiLuTab默认tab Is Nothing Then  '只获取一次.
            bJiLuTab默认tab = New DataTable
            bJiLuTab默认tab = gllei.GetNewDateTableStrOrDouble新表("col1,col2", "")
            Dim xx As DataRow
            xx = bJiLuTab默认tab.NewRow
            xx("col1") = "年"
            xx("col2") = gllei.gShezhi公设置.G_nian
            bJiLuTab默认tab.Rows.Add(xx)

            Dim xxyue As DataRow
            xxyue = bJiLuTab默认tab.NewRow
            xxyue("col1") = "月"
            xxyue("col2") = gllei.gShezhi公设置.G_Yue
            bJiLuTab默认tab.Rows.Add(xxyue)

            Dim xxri As DataRow
            xxri = bJiLuTab默认tab.NewRow
            xxri("col1") = "日"
            xxri("col2") = gllei.gShezhi公设置.G_ri
            bJiLuTab默认tab.Rows.Add(xxri)


            Dim xxzt As DataRow
            xxzt = bJiLuTab默认tab.NewRow
            xxzt("col1") = "核算主体"
            xxzt("col2") = gllei.gShezhi公设置.G_ZhuTiName
            bJiLuTab默认tab.Rows.Add(xxzt)

        Else
            ' Must run before the grid is reset at Cols = 1, because it reads the previous
            ' layout's row 1.
            Wgridtotab写入()
        End If

        Dim cessgl As String = ""
        Dim cess As String
        ' names is declared as String and holds ZuShu's result, which is then used as a numeric
        ' loop bound.
        Dim names As String = gllei.ts.ZuShu(sxName)
        Dim ff As New ZhiFu任意字符分段("&")
        For i As Integer = 1 To names
            ' Column headers are the first &-pieces of each segment, added without repeats. For
            ' "部门&A,部门&B,年" this gives the headers 部门 and 年.
            cessgl = gllei.ts.AddTextTo串中无就增加(cessgl, ff.QuShu(gllei.ts.QuShu(sxName, i), 1))
        Next
        ' Reads this user's 默认保存项 from the quanxian text. It is appended to sxName only after
        ' cessgl is built, so saved items can add dropdown values but never add columns.
        bXML.GText = brow("quanxian").ToString()
        cess = bXML.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
        If cess <> "" Then
            sxName = gllei.ts.AddTextto串1中增加串2(sxName, cess)
        End If
        Dim 叠加的条件这里AsD As String = ""

        ' Collects the names of segments that carry an "&value" part. Those columns get dropdowns
        ' below.
        If (InStr(sxName, "&")) > 0 Then
            Dim cishu As Integer = gllei.ts.ZuShu(sxName)
            For i As Integer = 1 To cishu

                If (InStr(gllei.ts.QuShu(sxName, i), "&")) > 0 Then

                    叠加的条件这里AsD = gllei.ts.AddTextTo串中无就增加(叠加的条件这里AsD, ff.QuShu(gllei.ts.QuShu(sxName, i), 1))
                End If
            Next
        End If
        Grid1.AutoRedraw = False
        Grid1.Cols = 1
        Grid1.Rows = 1
        names = gllei.ts.ZuShu(cessgl)
        ' One hidden column 0, the condition columns, and one checkbox column at names + 1.
        Grid1.Cols = names + 2
        Grid1.Column(0).Visible = False
        For i As Integer = 1 To names
            Grid1.Cell(0, i).Text = gllei.ts.QuShu(cessgl, i)
        Next
        Grid1.Column(names + 1).CellType = CellTypeEnum.CheckBox
        Grid1.Cell(0, names + 1).Text = "条件叠加"
        Grid1.Rows = 2
        Grid1.DisplayFocusRect = False  '给自己也去掉虚线
        Dim chengse As Integer = gllei.ts.ZuShu(叠加的条件这里AsD)
        ' 年, 月, 日 and 季 always get a dropdown. Other columns get one only if their name appears in
        ' 叠加的条件这里AsD.
        For i As Integer = 1 To names
            If Grid1.Cell(0, i).Text = "年" Then
                Grid1.Cell(1, i).CellType = CellTypeEnum.ComboBox
            ElseIf Grid1.Cell(0, i).Text = "月" Then
                Grid1.Cell(1, i).CellType = CellTypeEnum.ComboBox
            ElseIf Grid1.Cell(0, i).Text = "日" Then
                Grid1.Cell(1, i).CellType = CellTypeEnum.ComboBox
            ElseIf Grid1.Cell(0, i).Text = "季" Then
                Grid1.Cell(1, i).CellType = CellTypeEnum.ComboBox
            ElseIf chengse > 0 Then
                For chengsei As Integer = 1 To chengse
                    If Grid1.Cell(0, i).Text = gllei.ts.QuShu(叠加的条件这里AsD, chengsei) Then
                        Grid1.Cell(1, i).CellType = CellTypeEnum.ComboBox
                    End If
                Next
            End If
        Next

        For i As Integer = 1 To names
            ' Any row-1 cell whose type is Button is switched to TextBox, and the grid's buttons
            ' are locked.
            If Grid1.Cell(1, i).CellType = CellTypeEnum.Button Then
                Grid1.Cell(1, i).CellType = CellTypeEnum.TextBox
                Grid1.LockButton = True  '这个设置过后才变成了不可写.
            End If
        Next


        ' Each "name&value" segment adds its value, without repeats, to the Tag of the row-1 cell
        ' under that header. ComboDropDown later lists that Tag as the choices.
        If (InStr(sxName, "&")) > 0 Then
            Dim cishu As Integer = gllei.ts.ZuShu(sxName)
            For i As Integer = 1 To cishu

                Dim gx As String = ff.QuShu(gllei.ts.QuShu(sxName, i), 1)

                For ni As Integer = 1 To names
                    If Grid1.Cell(0, ni).Text = gx Then
                        Grid1.Cell(1, ni).Tag = gllei.ts.AddTextTo串中无就增加(Grid1.Cell(1, ni).Tag, ff.QuShu(gllei.ts.QuShu(sxName, i), 2))
                    End If
                Next
            Next
        End If

        ' Applied after the Tags are filled, because WTabToGrid默认值到表格 checks the Tag to choose how
        ' to restore a value.
        If bJiLuTab默认tab.Rows.Count > 0 Then
            WTabToGrid默认值到表格()
        End If
        bgset.AutoFit自动调整列宽(Grid1)
        For i As Integer = 1 To names
            ' Enforces a minimum width of 60 after auto-fit, so narrow headers still leave room
            ' for a dropdown.
            If Grid1.Column(i).Width < 60 Then Grid1.Column(i).Width = 60
        Next
        Grid1.ComboBox(0).Locked = True '加上就可以让它不可写了.
        Grid1.AutoRedraw = True
        Grid1.Refresh()
        GX现在不可以进行刷新 = False
    End Function
    ''' <summary>
    ''' Upserts row 1's value into bJiLuTab默认tab by header text, covering only columns 1 to Cols-2
    ''' so the checkbox is skipped. Every row with a matching name is overwritten. A new row is
    ''' added only when no row matches.
    ''' </summary>
    Private Sub Wgridtotab写入()
        '只要第一行的数据.

        If Grid1.Cols > 2 Then
            For ci As Integer = 1 To Grid1.Cols - 2
                If Grid1.Cell(0, ci).Text <> "" Then
                    Dim xuyao增加 As Boolean = True
                    If bJiLuTab默认tab.Rows.Count > 0 Then '有下面的行，一个行也没有的话，
                        For ri As Integer = 0 To bJiLuTab默认tab.Rows.Count - 1
                            If bJiLuTab默认tab.Rows(ri)("col1").ToString() = Grid1.Cell(0, ci).Text Then

                                '下面新的数据替换就的数据
                                bJiLuTab默认tab.Rows(ri)("col2") = Grid1.Cell(1, ci).Text
                                xuyao增加 = False
                            End If
                        Next
                    End If
                    ' Reached when the table had no row for this header, including when the table
                    ' is empty.
                    If xuyao增加 Then
                        Dim yy1 As DataRow
                        yy1 = bJiLuTab默认tab.NewRow
                        yy1("col1") = Grid1.Cell(0, ci).Text
                        yy1("col2") = Grid1.Cell(1, ci).Text
                        bJiLuTab默认tab.Rows.Add(yy1)
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Copies saved values into row 1 by header name.
    ''' </summary>
    Private Sub WTabToGrid默认值到表格()
        If bJiLuTab默认tab.Rows.Count > 0 Then
            If Grid1.Cols > 2 Then
                For chg As Integer = 1 To Grid1.Cols - 2
                    ' Dropdown columns with a Tag pass the saved value through jian减1后的2, once or
                    ' twice. An empty saved value clears the cell. Other columns copy only
                    ' non-empty saved values and keep their text otherwise.
                    If Grid1.Cell(1, chg).Tag <> "" And Grid1.Cell(1, chg).CellType = CellTypeEnum.ComboBox Then  '下拉选择分类的情况下 自动加上减


                        Dim cod As String = Grid1.Cell(1, chg).Tag
                        For i As Integer = 0 To bJiLuTab默认tab.Rows.Count - 1  'chg列的条件的默认值
                            If bJiLuTab默认tab.Rows(i)("col1").ToString() = Grid1.Cell(0, chg).Text Then

                                If bJiLuTab默认tab.Rows(i)("col2").ToString() = "" Then
                                    Grid1.Cell(1, chg).Text = ""
                                Else
                                    Dim jianhou1 As String = ""
                                    Dim jianhou2 As String = ""
                                    jianhou1 = gllei.ts.jian减1后的2(Grid1.Cell(1, chg).Tag, bJiLuTab默认tab.Rows(i)("col2").ToString())
                                    ' If the first pass returns "", the saved value is used
                                    ' unchanged.
                                    If jianhou1 <> "" Then
                                        jianhou2 = gllei.ts.jian减1后的2(jianhou1, bJiLuTab默认tab.Rows(i)("col2").ToString())
                                    Else
                                        jianhou2 = bJiLuTab默认tab.Rows(i)("col2").ToString()
                                    End If

                                    Grid1.Cell(1, chg).Text = jianhou2
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 0 To bJiLuTab默认tab.Rows.Count - 1  'chg列的条件的默认值
                            If bJiLuTab默认tab.Rows(i)("col1").ToString() = Grid1.Cell(0, chg).Text Then

                                If bJiLuTab默认tab.Rows(i)("col2").ToString() <> "" Then
                                    Grid1.Cell(1, chg).Text = bJiLuTab默认tab.Rows(i)("col2").ToString()
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

    End Sub
    Public Sub New(ByVal grid As Grid)
        Grid1 = grid
    End Sub
    ''' <summary>
    ''' Headers in the form "category:name" open a selection dialog. The text after ":" looks up ids
    ''' for the two listed categories.
    ''' </summary>
    Private Sub Grid1_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        If Grid1.Cell(0, e.Col).Text <> "" Then
            Dim ff As New ZhiFu任意字符分段(":")
            Dim bumenbid As String = ""
            Dim bumen As String = ff.QuShu(Grid1.Cell(0, e.Col).Text, 2)
            Dim bmbid As String = ""
            If bumen <> "" Then
                Dim fenleiname As String = ff.QuShu(Grid1.Cell(0, e.Col).Text, 1)
                If fenleiname = "项目明细维护" Then
                    Dim tablxmfenlei As New DataTable
                    ' Quotes are doubled before being placed in the SQL literal. If no row is
                    ' found, the handler exits with nothing chosen.
                    tablxmfenlei = gllei.GetDataTable("select Bid,zhi1 from XiangMuFenLei where zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and Zztid='" & Replace(gllei.gShezhi公设置.G_ZhuTi, "'", "''") & "' and XiangMuName='" & Replace(bumen, "'", "''") & "'")
                    If tablxmfenlei.Rows.Count = 0 Then Exit Sub
                    bmbid = tablxmfenlei.Rows(0)("bid").ToString()
                    bumenbid = tablxmfenlei.Rows(0)("zhi1").ToString()
                ElseIf fenleiname = "账套级项目维护" Then
                    Dim tablxmfenlei As New DataTable
                    tablxmfenlei = gllei.GetDataTable("select Bid from zhangtaoxiangmu where zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "'  and xiangmuname='" & Replace(bumen, "'", "''") & "'")
                    If tablxmfenlei.Rows.Count = 0 Then Exit Sub
                    bmbid = tablxmfenlei.Rows(0)("bid").ToString()
                End If
            End If
            ' Also reached for headers without ":". In that case bmbid stays "" and the 名称/BMBID
            ' overrides below are skipped.
            Dim xuan As New SelectGet(ff.QuShu(Grid1.Cell(0, e.Col).Text, 1), bmbid)
            If bumen <> "" Then
                xuan.Gty.Col(TongYongData.sx属性.名称) = ff.QuShu(Grid1.Cell(0, e.Col).Text, 1) & " - " & bumen

                ' The id found by lookup is used only when the selector has no BMBID of its own.
                ' Only the 项目明细维护 branch sets bumenbid.
                If xuan.Gty.Col(TongYongData.sx属性.BMBID) = "" Then
                    xuan.Gty.Col(TongYongData.sx属性.BMBID) = bumenbid
                End If

            End If
            Dim tabs As DataRow
            ' The dialog opens with the cell's current text. On a non-null pick, the row's 简称
            ' column value replaces the cell text.
            tabs = xuan.Gty.ShowForm(Grid1.Cell(1, e.Col).Text)
            If tabs IsNot Nothing Then
                Grid1.Cell(1, e.Col).Text = tabs(xuan.Gty.Col(TongYongData.sx属性.简称)).ToString()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only in multi-select mode (last-column checkbox is "1") does a change on row 1 collect
    ''' values. Each new pick is appended to NowText, and NowText is written back into the cell.
    ''' </summary>
    Private Sub Grid1_CellChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If GX现在不可以进行刷新 Then
        ElseIf e.Row = 1 Then '就是只有是条件的第二行的时候才进行.
            If e.Col > 0 And e.Col < Grid1.Cols - 1 Then
                If Grid1.Cell(1, Grid1.Cols - 1).Text = "1" Then '是否叠加的话就允许并列设置. 现在只在条件选择里面有.
                    If Grid1.Cell(e.Row, e.Col).Text <> "" Then
                        ' Picking <全部> resets the collected list.
                        If Grid1.Cell(e.Row, e.Col).Text = "<全部>" Then
                            NowText = ""
                        ElseIf InStr(NowText, "<全部>") > 0 Then

                            GX现在不可以进行刷新 = True
                            NowText = Grid1.Cell(e.Row, e.Col).Text
                            GX现在不可以进行刷新 = False
                        Else
                            ' Writing the cell below raises CellChange again, and the flag makes
                            ' that nested call do nothing.
                            GX现在不可以进行刷新 = True
                            If NowText = "" Then
                                NowText = Grid1.Cell(e.Row, e.Col).Text
                            Else
                                NowText = gllei.ts.AddTextto串1中增加串2(NowText, Grid1.Cell(e.Row, e.Col).Text)
                            End If

                            Grid1.Cell(e.Row, e.Col).Text = NowText
                            GX现在不可以进行刷新 = False
                        End If
                    Else
                        NowText = ""
                    End If
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The single shared ComboBox(0) is refilled on every drop: first &lt;全部&gt;, then either the
    ''' column's Tag values or a fixed range.
    ''' </summary>
    Private Sub Grid1_ComboDropDown(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid1.ComboDropDown
        Grid1.ComboBox(0).Items.Clear()
        Grid1.ComboBox(0).Items.Add("<全部>")
        Grid1.ComboBox(0).Locked = True  '加上就不可写啊. 

        If Grid1.Cell(1, e.Col).Tag <> "" Then
            Dim names As Integer
            names = gllei.ts.ZuShu(Grid1.Cell(1, e.Col).Tag)
            For i As Integer = 1 To names
                Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(Grid1.Cell(1, e.Col).Tag, i))
            Next
        Else
            If Grid1.Cell(0, e.Col).Text = "年" Then
                For i As Integer = 1 To 30
                    ' Years 2010 to 2039 (2009 + 1 through 2009 + 30). Trim removes the leading
                    ' space that Str puts on positive numbers.
                    Grid1.ComboBox(0).Items.Add(Trim(Str(2009 + i)))
                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "月" Then
                For i As Integer = 1 To 12
                    Grid1.ComboBox(0).Items.Add(Trim(Str(i)))
                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "日" Then
                For i As Integer = 1 To 31
                    Grid1.ComboBox(0).Items.Add(Trim(Str(i)))
                Next
            ElseIf Grid1.Cell(0, e.Col).Text = "季" Then
                For i As Integer = 1 To 4
                    Grid1.ComboBox(0).Items.Add(Trim(Str(i)))
                Next

            End If
        End If

    End Sub
    Private Sub Grid1_KeyDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid1.KeyDown
        Select Case e.KeyCode

            Case Keys.Delete
                ' Clears only the first selected cell, and only when the selection is below the
                ' header row and stays within the data columns.
                If Grid1.Selection.FirstRow > 0 Then
                    If Grid1.Selection.FirstCol > 0 Then
                        If Grid1.Selection.LastCol <= Grid1.Cols - 2 Then
                            Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = ""
                        End If
                    End If
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Entering a row-1 data cell seeds NowText with its current text, so multi-select appends to
    ''' what is already there.
    ''' </summary>
    Private Sub Grid1_RowColChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        If e.Row = 1 Then
            If e.Col > 0 Then
                If e.Col < Grid1.Cols - 1 Then
                    NowText = Grid1.Cell(e.Row, e.Col).Text
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a comma-joined condition string from row 1 and returns "" when there is no grid, no
    ''' template row or no data columns. An empty cell contributes just the header name. A cell
    ''' holding &lt;全部&gt; contributes an empty item. Otherwise each value becomes
    ''' "header&amp;value".
    ''' </summary>
    Public Function GetTiaoJian条件串() As String
        Dim result As String = ""
        If Grid1 Is Nothing Then
            result = ""
        ElseIf brow Is Nothing Then
            result = ""
        ElseIf Grid1.Cols <= 2 Then
            result = ""
        Else


            ' sxName and cess are computed here, but the loop below uses only the grid.
            Dim sxName As String = brow("tiaoJianxiangmu").ToString()
            Dim cess As String
            bXML.GText = brow("quanxian").ToString()
            cess = bXML.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
            If cess <> "" Then
                sxName = gllei.ts.AddTextto串1中增加串2(sxName, cess)
            End If


            For i As Integer = 1 To Grid1.Cols - 2
                If Grid1.Cell(1, i).Text = "" Then
                    If result = "" Then
                        result = Grid1.Cell(0, i).Text
                    Else
                        result = result & "," & Grid1.Cell(0, i).Text
                    End If
                Else
                    ' The cell text is split the same way the multi-select join built it. A cell
                    ' "1,2" under 月 is expected to give "月&1,月&2".
                    Dim CiShu As Integer = gllei.ts.ZuShu(Grid1.Cell(1, i).Text)
                    Dim daxiangmu As String = ""
                    If Grid1.Cell(1, i).Text = "<全部>" Then
                        daxiangmu = ""
                    Else
                        For ii As Integer = 1 To CiShu

                            If daxiangmu = "" Then
                                daxiangmu = Grid1.Cell(0, i).Text & "&" & gllei.ts.QuShu(Grid1.Cell(1, i).Text, ii)
                            Else
                                daxiangmu = daxiangmu & "," & Grid1.Cell(0, i).Text & "&" & gllei.ts.QuShu(Grid1.Cell(1, i).Text, ii)
                            End If
                        Next
                    End If
                    If result = "" Then
                        result = daxiangmu
                    Else
                        ' For 年 = "2020" and 月 empty the result is "年&2020,月". A <全部> cell adds an
                        ' empty item between commas.
                        result = result & "," & daxiangmu
                    End If
                End If

            Next
        End If
        Return result
    End Function

End Class
