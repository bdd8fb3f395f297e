''' <summary>
''' Edits a two-column property sheet for a template: column 1 of Grid1 holds fixed property names
''' and column 2 their values, while ComboBox1 lists table names read from the datatab table. Load
''' fills ComboBox1, gives each value cell a combo or button editor according to its property name,
''' then raises bqd so the change handlers start acting. Picking a table in ComboBox1 rebuilds bty,
''' whose columns 1, 2 and 9 feed the "保存的数据库列" drop-down, while the "选择项目" value drives the lists
''' offered for the dependent rows. Edits are checked in CellChange, which clears values that lack
''' their prerequisite and fills defaults for related rows.
''' </summary>
Public Class Frm模板设置属性
    ''' <summary>
    ''' Database and string-splitting helper; its ts member splits the comma lists built for the
    ''' drop-downs.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Set only at the end of Load; CellChange and ComboBox1_SelectedIndexChanged do nothing while
    ''' it is False, so grid setup does not trigger their checks.
    ''' </summary>
    Dim bqd As Boolean = False
    ''' <summary>
    ''' Starts empty and is replaced with the selected table's shuxing/zhi data each time ComboBox1
    ''' changes to a non-empty table.
    ''' </summary>
    Dim bty As New TongYong.TongYongData("")
    ''' <summary>
    ''' Looks up a row by its column 1 text and reads or writes its column 2 value.
    ''' </summary>
    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' One dialog instance reused for every click on the "关联行与列" button; its G_y, G_R and G_C are
    ''' read after it closes.
    ''' </summary>
    Public Gbfrm关联 As New JiBenXinXi.guanlienfrm关联选择
    Private Sub Frm设置属性_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid fills the client area except for a strip of ComboBox1's height.
        Grid1.Size = ClientSize
        Grid1.Height = Grid1.Height - ComboBox1.Height
        BiaoTocob(ComboBox1)
        ' Row 0 is skipped because it is the header row, which is hidden below.
        For I1 As Integer = 1 To Grid1.Rows - 1
            Select Case Grid1.Cell(I1, 1).Text
                Case "保存的数据库列"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Case "Celltype"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Case "选择项目"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Case "得到的项目列", "Grid.Tag赋值", "保存时的取值属性"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Case "关联行与列"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.Button
                Case "关联行与列取值Text"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Case "关联行与列取值tag"
                    Grid1.Cell(I1, 2).CellType = FlexCell.CellTypeEnum.ComboBox
            End Select
        Next I1
        ' Property names in column 1 are read-only, so only values can be edited.
        Grid1.Column(1).Locked = True
        Grid1.DisplayFocusRect = False
        Grid1.Column(0).Visible = False
        Grid1.Row(0).Visible = False
        Grid1.ExtendLastCol = True
        ' Locking the shared combo box limits the value to the listed items.
        Grid1.ComboBox(0).Locked = True
        bqd = True
    End Sub

    Private Sub Grid1_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        If Grid1.Cell(e.Row, 1).Text = "关联行与列" Then
            Gbfrm关联.ShowDialog()
            If Gbfrm关联.G_y = True Then
                ' Both numbers must be positive, e.g. row 3 and column 5 are stored as "3.5";
                ' otherwise the cell keeps its old text.
                If Gbfrm关联.G_R > 0 And Gbfrm关联.G_C > 0 Then
                    Grid1.Cell(e.Row, 2).Text = Gbfrm关联.G_R.ToString + "." + Gbfrm关联.G_C.ToString
                End If
            End If
        End If
    End Sub

    Private Sub Grid1_CellChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        ' Ignores changes made while Load is still preparing the grid.
        If bqd = False Then
            Exit Sub
        End If
        Select Case Grid1.Cell(e.Row, 1).Text
            Case "关联行与列"
                Dim j1 As New TextSet.ZhiFu任意字符分段(".")
                ' The text is split on "." and cleared unless it has at least two segments whose
                ' leading numbers are both above zero.
                If j1.ZuShu(Grid1.Cell(e.Row, 2).Text) < 2 Then
                    Grid1.Cell(e.Row, 2).Text = ""
                Else
                    If Val(j1.QuShu(Grid1.Cell(e.Row, 2).Text, 1)) <= 0 Then
                        Grid1.Cell(e.Row, 2).Text = ""
                    Else
                        If Val(j1.QuShu(Grid1.Cell(e.Row, 2).Text, 2)) <= 0 Then
                            Grid1.Cell(e.Row, 2).Text = ""
                        Else
                            ' Rewrites the value from the numeric parts only, e.g. "03.5x" becomes
                            ' "3.5".
                            Grid1.Cell(e.Row, 2).Text = Val(j1.QuShu(Grid1.Cell(e.Row, 2).Text, 1)).ToString + "." + Val(j1.QuShu(Grid1.Cell(e.Row, 2).Text, 2)).ToString
                        End If
                    End If
                End If
            ' This row and "Grid.Tag赋值" are lists taken from the chosen item, so their values are
            ' cleared while "选择项目" is empty.
            Case "得到的项目列"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) = "" Then
                    Grid1.Cell(e.Row, 2).Text = ""
                End If
            Case "Grid.Tag赋值"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) = "" Then
                    Grid1.Cell(e.Row, 2).Text = ""
                End If
            Case "保存的数据库列"
                If Grid1.Cell(e.Row, 2).Text <> "" Then
                    ' Choosing a database column fills "保存时的取值属性" and "Grid.Tag赋值" with "Tag" when
                    ' they are empty, writing through the same lookup; existing values are kept.
                    If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "保存时的取值属性", 2) = "" Then
                        bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "保存时的取值属性", 2) = "Tag"
                    End If
                    If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "Grid.Tag赋值", 2) = "" Then
                        bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "Grid.Tag赋值", 2) = "Tag"
                    End If
                End If
            Case ""
        End Select

    End Sub

    Private Sub Grid1_ComboDropDown(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid1.ComboDropDown
        ' Grid1 has one shared combo box, so its list is rebuilt for whichever row is being
        ' edited, identified by the first row of the current selection.
        Grid1.ComboBox(0).Items.Clear()
        Select Case Grid1.Cell(Grid1.Selection.FirstRow, 1).Text
            Case "保存的数据库列"
                Grid1.ComboBox(0).DropDownWidth = 0
                Dim str1 As String = ""
                ' Columns 1, 2 and 9 of the current table's data are joined with commas, skipping
                ' empty ones; if all are empty no item is added.
                If bty.Col(1) <> "" Then
                    str1 = bty.Col(1)
                End If
                If bty.Col(2) <> "" Then
                    str1 = str1 + "," + bty.Col(2)
                End If
                If bty.Col(9) <> "" Then
                    str1 = str1 + "," + bty.Col(9)
                End If
                If str1 <> "" Then
                    str1 = "," + str1
                    ' The list is counted and taken segment by segment from the comma-prefixed
                    ' string using gllei.ts.
                    Dim lx As Integer = gllei.ts.ZuShu(str1)
                    For I1 As Integer = 1 To lx
                        Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(str1, I1))
                    Next

                End If
            Case "Celltype"
                Grid1.ComboBox(0).Items.Add("")
                Grid1.ComboBox(0).Items.Add("button")
                Grid1.ComboBox(0).Items.Add("ComboBox")
                Grid1.ComboBox(0).Items.Add("CheckBox")
            ' Offers a blank choice followed by every table name already loaded into ComboBox1.
            Case "选择项目"
                Grid1.ComboBox(0).Items.Add("")
                For I1 As Integer = 0 To ComboBox1.Items.Count - 1
                    Grid1.ComboBox(0).Items.Add(ComboBox1.Items.Item(I1).ToString)
                Next
            ' Options come from the item named in "选择项目": its Gty columns 1, 2 and 9 are joined
            ' and split in the same way as for the database-column row.
            Case "得到的项目列"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) <> "" Then
                    Dim sgtfg As New SelectGet
                    sgtfg = New SelectGet(bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2))
                    Dim str1 As String = ""
                    If sgtfg Is Nothing Then
                        Exit Sub
                    End If
                    If sgtfg.Gty.Col(1) <> "" Then
                        str1 = sgtfg.Gty.Col(1)
                    End If
                    If sgtfg.Gty.Col(2) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(2)
                    End If
                    If sgtfg.Gty.Col(9) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(9)
                    End If
                    If str1 <> "" Then
                        str1 = "," + str1
                        Dim lx As Integer = gllei.ts.ZuShu(str1)
                        For I1 As Integer = 1 To lx
                            Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(str1, I1))
                        Next
                    End If
                End If
            Case "Grid.Tag赋值"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) <> "" Then
                    Dim sgtfg As New SelectGet
                    sgtfg = New SelectGet(bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2))
                    Dim str1 As String = ""
                    If sgtfg Is Nothing Then
                        Exit Sub
                    End If
                    If sgtfg.Gty.Col(1) <> "" Then
                        str1 = sgtfg.Gty.Col(1)
                    End If
                    If sgtfg.Gty.Col(2) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(2)
                    End If
                    If sgtfg.Gty.Col(9) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(9)
                    End If
                    If str1 <> "" Then
                        str1 = "," + str1
                        Dim lx As Integer = gllei.ts.ZuShu(str1)
                        For I1 As Integer = 1 To lx
                            Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(str1, I1))
                        Next
                    End If
                End If
            ' Only the "Tag" or "Text" property, or blank, can be chosen as the value read when
            ' saving.
            Case "保存时的取值属性"
                Grid1.ComboBox(0).Items.Add("")
                Grid1.ComboBox(0).Items.Add("Tag")
                Grid1.ComboBox(0).Items.Add("Text")
            Case "关联行与列取值Text"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) <> "" Then
                    Dim sgtfg As New SelectGet
                    sgtfg = New SelectGet(bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2))
                    Dim str1 As String = ""
                    If sgtfg Is Nothing Then
                        Exit Sub
                    End If
                    If sgtfg.Gty.Col(1) <> "" Then
                        str1 = sgtfg.Gty.Col(1)
                    End If
                    If sgtfg.Gty.Col(2) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(2)
                    End If
                    If sgtfg.Gty.Col(9) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(9)
                    End If
                    If str1 <> "" Then
                        str1 = "," + str1
                        Dim lx As Integer = gllei.ts.ZuShu(str1)
                        For I1 As Integer = 1 To lx
                            Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(str1, I1))
                        Next
                    End If
                End If
            Case "关联行与列取值tag"
                If bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2) <> "" Then
                    Dim sgtfg As New SelectGet
                    sgtfg = New SelectGet(bgset.FindColTextForColzhi找指定列返回定列值(Grid1, 1, "选择项目", 2))
                    Dim str1 As String = ""
                    If sgtfg Is Nothing Then
                        Exit Sub
                    End If
                    If sgtfg.Gty.Col(1) <> "" Then
                        str1 = sgtfg.Gty.Col(1)
                    End If
                    If sgtfg.Gty.Col(2) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(2)
                    End If
                    If sgtfg.Gty.Col(9) <> "" Then
                        str1 = str1 + "," + sgtfg.Gty.Col(9)
                    End If
                    If str1 <> "" Then
                        str1 = "," + str1
                        Dim lx As Integer = gllei.ts.ZuShu(str1)
                        For I1 As Integer = 1 To lx
                            Grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(str1, I1))
                        Next
                    End If
                End If
        End Select
        ' Relocked after every rebuild so a typed value cannot bypass the list.
        Grid1.ComboBox(0).Locked = True
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub
    ''' <summary>
    ''' Clears the given combo box and refills it with one entry per row of datatab after grouping
    ''' on tabName.
    ''' </summary>
    Public Sub BiaoTocob(ByVal cob As ComboBox)
        cob.Items.Clear()
        Dim sjt1 As New DataTable
        sjt1 = gllei.GetDataTable("select * from datatab")
        sjt1 = gllei.HB分组合并(sjt1, "tabName", "", True)
        If sjt1.Rows.Count > 0 Then
            ' The loop counts from 1, so each row is read at index I1 - 1.
            For I1 As Integer = 1 To sjt1.Rows.Count
                cob.Items.Add(sjt1.Rows(I1 - 1).Item("tabname").ToString)
            Next
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If bqd = True Then
            If ComboBox1.Text <> "" Then
                Dim sdtats As New DataTable
                ' Builds the new data from the selected table's rows via bty.GetTab with
                ' gSJ所有对应数据, using "shuxing" and "zhi" as the key and value columns.
                bty = New TongYong.TongYongData(bty.GetTab(ComboBox1.Text, gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
            End If
        End If
    End Sub
End Class
