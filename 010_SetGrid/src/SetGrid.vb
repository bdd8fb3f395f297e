' Helpers that act on FlexCell grids: copying and charting grid content, moving data between grids
' and DataTables, formatting columns chosen by header text, and searching, summing, toggling and
' selecting cells. Most methods treat row 0 as the header row and column 0 as a row-header column,
' so their data loops start at index 1. Column lists arrive as single strings that are split with
' glei.ts.ZuShu, used as the entry count, and glei.ts.QuShu, used as a 1-based item lookup. Header
' names are turned into column indexes by GetColindex. Bulk writers switch AutoRedraw off, fill
' the cells, then switch it back on and call Refresh.
Option Explicit On


Imports FlexCell.Grid
Imports System.Data
Imports System.Data.OleDb
Imports FlexCell.Chart
Imports FlexCell
Imports System.Math
Imports TextSet

Public Class SetGrid
    ''' <summary>
    ''' Helper instance used by almost every method: its ts member splits list strings, and its own
    ''' methods sort tables, build tables and perform joins; it is the only state the class holds.
    ''' </summary>
    Public glei As New gl.gl(False)

    ''' <summary>
    ''' Default write-only property: assigning a value sets that alignment on every cell of rows 0
    ''' through hang inclusive, across all columns, so hang = 0 aligns only the header row.
    ''' </summary>
    Default Public WriteOnly Property Mask左中右(ByVal g As FlexCell.Grid, ByVal hang As Integer) As FlexCell.AlignmentEnum
        Set(ByVal Value As FlexCell.AlignmentEnum)

            For introw = 0 To hang
                For intCol = 0 To g.Cols - 1
                    g.Cell(introw, intCol).Alignment = Value
                Next
            Next
        End Set
    End Property
    ''' <summary>
    ''' Resizes g2 to g1's row and column counts before copying, so every index g1 uses exists in
    ''' g2; only cell text is copied, header row and column 0 included, not formats or merges.
    ''' </summary>
    Public Sub CopyGrid(ByVal g1 As FlexCell.Grid, ByVal g2 As FlexCell.Grid)
        g2.Rows = g1.Rows
        g2.Cols = g1.Cols
        For I As Integer = 0 To g1.Rows - 1
            For J As Integer = 0 To g1.Cols - 1
                g2.Cell(I, J).Text = g1.Cell(I, J).Text
            Next
        Next
    End Sub
    ''' <summary>
    ''' Copies G1 into g2, appends one row holding a chart anchored at column 1, then hides
    ''' everything else so the chart fills the control. The data source coordinates are read against
    ''' g2, which holds G1's text at the same positions.
    ''' </summary>
    Public Sub dataTo图表(ByVal G1 As FlexCell.Grid, ByVal g2 As FlexCell.Grid, ByVal row1 As Integer, ByVal row2 As Integer, ByVal Col1 As Integer, ByVal Col2 As Integer, ByVal lx类型 _
                          As FlexCell.Chart.ChartTypeEnum, ByVal xi显示数值 As Boolean, ByVal xi显示图例框 As Boolean, ByVal xian线宽 As Integer, ByVal jk角度 As Integer, ByVal c生成方法 As FlexCell.Chart.PlotTypeEnum)
        Dim chart1 As FlexCell.Chart

        Dim rs As Integer

        g2.AutoRedraw = False
        ' Collapsing to one row and column before resizing discards whatever g2 held from an
        ' earlier call, so only G1's content is left under the chart.
        g2.Rows = 1
        g2.Cols = 1
        g2.Rows = G1.Rows
        g2.Cols = G1.Cols
        For I As Integer = 0 To G1.Rows - 1
            For J As Integer = 0 To G1.Cols - 1
                g2.Cell(I, J).Text = G1.Cell(I, J).Text
            Next
        Next
        ' The extra row after the copied data hosts the chart; for a G1 with 5 rows g2 gets 6, and
        ' the chart sits in row 5, column 1.
        g2.Rows = g2.Rows + 1
        g2.AddChart(g2.Rows - 1, 1)            '增加在最后一行
        chart1 = g2.Chart(g2.Rows - 1, 1)
        ' PlotBy is given a fixed value before the data source is attached and is then set again
        ' from c生成方法 once the other chart options are applied.
        chart1.PlotBy = CType(1, FlexCell.Chart.PlotTypeEnum)
        chart1.SetDataSource(row1, Col1, row2, Col2)
        chart1.ChartType = lx类型
        chart1.DisplayDataLabels = xi显示数值
        chart1.DisplayLegend = xi显示图例框
        chart1.LineWidth = xian线宽
        chart1.PlotBy = c生成方法
        chart1.XAxisLabelAngle = jk角度
        chart1.ScaleFont = False
        chart1 = Nothing

        ' Rows 1 through Rows-2 are hidden, so only header row 0 and the chart row stay visible;
        ' row 0 is then squeezed to height 1 below.
        If g2.Rows > 2 Then
            For I As Integer = 1 To g2.Rows - 2
                g2.Row(I).Visible = False
            Next
        End If
        ' Every column from 2 on is hidden and column 0 is narrowed to width 1, leaving column 1
        ' as the only visible column.
        If g2.Cols > 2 Then
            For I As Integer = 2 To g2.Cols - 1
                g2.Column(I).Visible = False
            Next
        End If
        g2.Row(0).Height = CType(1, Short)
        g2.Column(0).Width = CType(1, Short)

        ' The chart row and column take the control's size minus 20; the guards keep the value
        ' positive before CShort, e.g. a control height of 300 gives a row height of 280.
        If g2.Height > 20 Then g2.Row(g2.Rows - 1).Height = CType(g2.Height - 20, Short)
        If g2.Width > 20 Then g2.Column(1).Width = CType(g2.Width - 20, Short)

        g2.AutoRedraw = True
        g2.Refresh()
        ' Locking the grid keeps the chart view from being edited after it is built.
        g2.Locked = True
    End Sub
    ''' <summary>
    ''' Joins the text of column col over data rows 1 onward with commas. The function value starts
    ''' as Nothing, which equals "" in VB, so the first appended text has no leading comma. With the
    ''' default False, empty cells are skipped: "a","","b" gives "a,b". With True they are kept as
    ''' empty items, giving "a,,b", but empty cells before the first non-empty one still vanish
    ''' because the result is still "" when they are met: "","","b" gives "b". A grid with no data
    ''' rows returns Nothing.
    ''' </summary>
    Public Function gridtotext行变文本(ByVal g As FlexCell.Grid, ByVal col As Integer, Optional ByVal Hulu忽略空值 As Boolean = False) As String

        If g.Rows > 1 Then
            For i = 1 To g.Rows - 1
                If Hulu忽略空值 = False Then
                    If g.Cell(i, col).Text <> "" Then
                        If gridtotext行变文本 = "" Then
                            gridtotext行变文本 = g.Cell(i, col).Text
                        Else
                            gridtotext行变文本 = gridtotext行变文本 & "," & g.Cell(i, col).Text
                        End If
                    End If
                Else
                    If gridtotext行变文本 = "" Then
                        gridtotext行变文本 = g.Cell(i, col).Text
                    Else
                        gridtotext行变文本 = gridtotext行变文本 & "," & g.Cell(i, col).Text
                    End If
                End If

            Next
        End If
    End Function
    ''' <summary>
    ''' Writes the text into the top-left cell, then selects the range, centres it and merges it;
    ''' the grid's selection is left on the merged block afterwards.
    ''' </summary>
    Public WriteOnly Property Rang合并(ByVal G As FlexCell.Grid, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As String

        Set(ByVal Value As String)
            G.Cell(row1, col1).Text = Value '要显示的文字
            G.Range(row1, col1, row2, col2).SelectCells()
            G.Selection.Alignment = FlexCell.AlignmentEnum.CenterCenter
            G.Selection.Merge()
        End Set

    End Property
    ''' <summary>
    ''' Writes "0" into column col. A selection spanning several rows limits the change to those
    ''' rows, with row 0 raised to 1 so the header is never touched; a single-row or empty selection
    ''' applies it to every data row.
    ''' </summary>
    Public Sub select取消选择(ByVal grid1 As FlexCell.Grid, ByVal col As Integer)
        Dim ii As Integer, iii As Integer, FromRow As Integer, ToRow As Integer

        If grid1.Rows > 1 Then
            grid1.AutoRedraw = False
            ' Only a multi-row selection (FirstRow < LastRow) counts as a range; selecting one row
            ' falls through to the whole-column branch.
            If grid1.Selection.FirstRow < grid1.Selection.LastRow Then
                If grid1.Selection.LastRow <= 0 Then Exit Sub
                If grid1.Selection.FirstRow <= 0 Then
                    FromRow = 1
                Else
                    FromRow = grid1.Selection.FirstRow
                End If

                ToRow = grid1.Selection.LastRow
                For ii = FromRow To ToRow
                    grid1.Cell(ii, col).Text = "0"
                Next
            Else
                For ii = 1 To grid1.Rows - 1
                    grid1.Cell(ii, col).Text = "0"
                Next
            End If
            grid1.AutoRedraw = True
            grid1.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Same row choice as select取消选择, but writes "1": the selected rows when several are selected,
    ''' otherwise every data row.
    ''' </summary>
    Public Sub select全选(ByVal grid1 As FlexCell.Grid, ByVal col As Integer)

        Dim ii As Integer, iii As Integer, FromRow As Integer, ToRow As Integer

        If grid1.Rows > 1 Then
            grid1.AutoRedraw = False
            If grid1.Selection.FirstRow < grid1.Selection.LastRow Then
                If grid1.Selection.LastRow <= 0 Then Exit Sub
                If grid1.Selection.FirstRow <= 0 Then
                    FromRow = 1
                Else
                    FromRow = grid1.Selection.FirstRow
                End If

                ToRow = grid1.Selection.LastRow
                For ii = FromRow To ToRow
                    grid1.Cell(ii, col).Text = "1"
                Next
            Else
                For ii = 1 To grid1.Rows - 1
                    grid1.Cell(ii, col).Text = "1"
                Next
            End If
            grid1.AutoRedraw = True
            grid1.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Flips column col between "1" and "0" over the same row choice as select全选; any text other
    ''' than "1", including "" or "0", becomes "1".
    ''' </summary>
    Public Sub select反选(ByVal grid1 As FlexCell.Grid, ByVal col As Integer)
        Dim ii As Integer, iii As Integer, FromRow As Integer, ToRow As Integer
        If grid1.Rows > 1 Then
            grid1.AutoRedraw = False
            If grid1.Selection.FirstRow < grid1.Selection.LastRow Then
                If grid1.Selection.LastRow <= 0 Then Exit Sub
                If grid1.Selection.FirstRow <= 0 Then
                    FromRow = 1
                Else
                    FromRow = grid1.Selection.FirstRow
                End If

                ToRow = grid1.Selection.LastRow
                For ii = FromRow To ToRow
                    If grid1.Cell(ii, col).Text = "1" Then
                        grid1.Cell(ii, col).Text = "0"
                    Else
                        grid1.Cell(ii, col).Text = "1"
                    End If
                Next
            Else
                For ii = 1 To grid1.Rows - 1
                    If grid1.Cell(ii, col).Text = "1" Then
                        grid1.Cell(ii, col).Text = "0"
                    Else
                        grid1.Cell(ii, col).Text = "1"
                    End If
                Next
            End If
            grid1.AutoRedraw = True
            grid1.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Sums the selected cells, reading each with Val, but only in columns whose Mask equals enum
    ''' value 6, the same mask GridToDatatab直接生成表分数据类型 maps to Double. Row and column 0 are raised
    ''' to 1. Val takes the leading number, so "12abc" adds 12 and "abc" adds 0. Any runtime error
    ''' jumps to the label and returns the message text instead of a number.
    ''' </summary>
    Public Function SelectSum合计选区(ByVal g As FlexCell.Grid) As String
        On Error GoTo L0
        Dim ssum As Double = 0
        Dim i As Integer, ii As Integer
        Dim keyai As Integer, kebi As Integer
        Dim r1 As Integer
        Dim rc As Integer
        Dim c1 As String = "0"
        Dim str1, str2, text1 As String
        Dim Begin As Integer
        Dim br As Boolean
        ' The Or means a selection starting at row 0 but column 3 is still summed, from row 1;
        ' only a selection whose first row and first column are both 0 returns "0".
        If g.Selection.FirstRow > 0 Or g.Selection.FirstCol > 0 Then
            If g.Selection.FirstRow = 0 Then
                r1 = 1
            Else
                r1 = g.Selection.FirstRow
            End If
            If g.Selection.FirstCol = 0 Then
                rc = 1
            Else
                rc = g.Selection.FirstCol
            End If

            If g.Rows > 1 And g.Cols > 1 Then
                For kebi = rc To g.Selection.LastCol
                    If g.Column(kebi).Mask = CType(6, FlexCell.MaskEnum) Then
                        For keyai = r1 To g.Selection.LastRow
                            ssum += Val(g.Cell(keyai, kebi).Text)
                        Next
                    End If
                Next
            End If
            Return ssum.ToString
        Else
            Return c1
        End If
        Exit Function
L0:
        Return "数值太大,无法求和！"
    End Function
    ''' <summary>
    ''' Fills g from the table, with column names in row 0 and values from row 1 and column 1 on,
    ''' then calls ExportToExcel on the grid. An empty or missing table only shows a message and
    ''' leaves g unchanged.
    ''' </summary>
    Public Sub daochu导出为电子表(ByVal tab As System.Data.DataTable, ByVal g As FlexCell.Grid, Optional ByVal guolv过滤 As String = "")
        If tab IsNot Nothing Then
            If tab.Rows.Count > 0 Then
                Dim br As Boolean
                g.Rows = tab.Rows.Count + 1
                g.Cols = tab.Columns.Count + 1
                For i = 1 To tab.Columns.Count


                    g.Cell(0, i).Text = tab.Columns(i - 1).ColumnName

                Next
                ' A non-empty guolv过滤 lists column names whose cells are left blank; the match
                ' ignores case, and those columns still get their header text.
                If guolv过滤 <> "" Then
                    Dim ZuShu As Integer
                    ZuShu = glei.ts.ZuShu(guolv过滤)
                    ' The array is sized to the count, so index 0 is unused and entries 1 through
                    ' ZuShu hold the names.
                    Dim stra(ZuShu) As String
                    For j = 1 To ZuShu
                        stra(j) = glei.ts.QuShu(guolv过滤, j)
                    Next
                    For k = 0 To tab.Rows.Count - 1
                        For kc = 0 To tab.Columns.Count - 1
                            For lz = 1 To ZuShu
                                If stra(lz).ToLower = tab.Columns(kc).ColumnName.ToLower() Then
                                    br = True
                                    Exit For
                                End If
                            Next lz
                            If br = False Then
                                g.Cell(k + 1, kc + 1).Text = tab.Rows(k)(kc).ToString
                            End If
                            ' The flag is reset after every column, so a match on one column does
                            ' not blank the columns after it.
                            br = False
                        Next
                    Next
                Else
                    For k = 0 To tab.Rows.Count - 1
                        For kc = 0 To tab.Columns.Count - 1

                            g.Cell(k + 1, kc + 1).Text = tab.Rows(k)(kc).ToString

                        Next
                    Next
                End If

                g.ExportToExcel("", True, False)
            Else
                MsgBox("没有可以导出的内容!", MsgBoxStyle.Information, "提示")
            End If
        Else
            MsgBox("没有可以导出的内容!", MsgBoxStyle.Information, "提示")
        End If
    End Sub
    ''' <summary>
    ''' Colours negative numbers red in columns whose Mask equals enum value 6. When r2 and C2 are
    ''' both 0 the whole grid is scanned, header row and column 0 included; otherwise rows r1 to r2
    ''' and columns C1 to C2 inclusive. Cells are only turned red, never set back, so a cell that
    ''' became non-negative keeps its earlier colour. For "-3.5", Val gives -3.5 and the cell turns
    ''' red.
    ''' </summary>
    Public Sub Set负数为红色(ByVal g As FlexCell.Grid, Optional ByVal r1 As Integer = 0, Optional ByVal r2 As Integer = 0, Optional ByVal C1 As Integer = 0, Optional ByVal C2 As Integer = 0)
        Dim rowbi As Integer
        Dim rowai As Integer

        If C2 = 0 And r2 = 0 Then '全列表
            For rowbi = 0 To g.Rows - 1
                For rowai = 0 To g.Cols - 1
                    If g.Column(rowai).Mask = CType(6, FlexCell.MaskEnum) Then
                        If Val(g.Cell(rowbi, rowai).Text.ToString) < 0 Then
                            g.Cell(rowbi, rowai).ForeColor = System.Drawing.Color.Red
                        End If
                    End If
                Next rowai
            Next rowbi
        Else
            For rowbi = r1 To r2
                For rowai = C1 To C2
                    If g.Column(rowai).Mask = CType(6, FlexCell.MaskEnum) Then
                        If Val(g.Cell(rowbi, rowai).Text.ToString) < 0 Then
                            g.Cell(rowbi, rowai).ForeColor = System.Drawing.Color.Red
                        End If
                    End If
                Next rowai
            Next rowbi
        End If
    End Sub
    ''' <summary>
    ''' Deletes every column from 1 on whose header text exactly matches any listed name; duplicate
    ''' headers are all removed.
    ''' </summary>
    Public Sub DelColName(ByVal ColName As String, ByVal g As FlexCell.Grid)
        Dim zu数 As Integer
        If ColName = "" Then Exit Sub
        Dim a() As String, c As Integer
        Dim br As Boolean
        zu数 = glei.ts.ZuShu(ColName)
        ReDim a(zu数)
        For i = 1 To zu数
            a(i) = glei.ts.QuShu(ColName, i)
        Next
        c = 1
        Do While c < g.Cols
            br = False
            For i = 1 To zu数
                If g.Cell(0, c).Text = a(i) Then
                    br = True
                    g.Column(c).Delete()
                    Exit For
                End If
            Next
            ' The index advances only when nothing was deleted, because deleting column c shifts
            ' the next column into index c, which must be checked too.
            If br = False Then c = c + 1
        Loop
    End Sub
    ''' <summary>
    ''' Writes a DataTable into g. Grid column i receives the table column named by the i-th entry
    ''' of lie, so list position, not header text, picks the target. An empty lie means every table
    ''' column in table order. bind直接绑定 sizes the grid to the table plus header and forces header
    ''' writing. Each name in lie must be a table column, because rows are read by name.
    ''' </summary>
    Public Sub DataToGrid(ByVal datatab As System.Data.DataTable, ByVal lie As String, ByVal g As FlexCell.Grid, Optional ByVal FaistRow As Integer = 1, Optional ByVal W写表头 As Boolean = False, Optional ByVal bind直接绑定 As Boolean = False)
        Dim Hang_i, Hangmax, Jzu, Izu, Jzumax As Integer
        Dim zmax As Integer
        Dim h行头() As String
        Dim Hang_ii, HangIImax, Jzuii, Izuii, Jzuiimax As Integer
        Dim zmaxii As Integer
        Dim h行头ii() As String

        '绑定
        If bind直接绑定 = True Then
            g.Rows = datatab.Rows.Count + 1
            g.Cols = datatab.Columns.Count + 1
            W写表头 = True
        End If
        If lie = "" Then
            For i = 1 To datatab.Columns.Count
                If lie = "" Then
                    lie = datatab.Columns(i - 1).ColumnName
                Else
                    lie = lie & "," & datatab.Columns(i - 1).ColumnName
                End If
            Next
        End If
        ' FaistRow = 1 keeps only header row 0 and rewrites from row 1. The table needs at least
        ' one row, and fewer rows than g.Rows: 4 table rows need g.Rows of 5 or more and fill rows
        ' 1 to 4. Otherwise only the header is written.
        If FaistRow = 1 Then
            zmax = glei.ts.ZuShu(lie)
            ReDim h行头(zmax)
            For Izu = 1 To zmax
                h行头(Izu) = glei.ts.QuShu(lie, Izu)
                If W写表头 = True Then g.Cell(0, Izu).Text = h行头(Izu)
            Next
            ' The grid must already have at least as many data columns as listed names, and the
            ' list must not be empty; otherwise no data is written.
            If g.Cols - 1 >= zmax And zmax > 0 Then
                If datatab.Rows.Count < g.Rows And datatab.Rows.Count > 0 Then
                    g.AutoRedraw = False
                    Hangmax = g.Rows
                    ' Shrinking to one row and growing back empties every data row, so rows beyond
                    ' the table do not keep old text.
                    g.Rows = 1
                    g.Rows = Hangmax
                    For Hang_i = 1 To datatab.Rows.Count
                        For Jzu = 1 To zmax
                            g.Cell(Hang_i, Jzu).Text = datatab.Rows(Hang_i - 1)(h行头(Jzu)).ToString
                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If
        Else

            zmaxii = glei.ts.ZuShu(lie)
            ReDim h行头ii(zmaxii)
            For Izuii = 1 To zmaxii
                h行头ii(Izuii) = glei.ts.QuShu(lie, Izuii)
                If W写表头 = True Then g.Cell(0, Izuii).Text = h行头ii(Izuii)
            Next
            If g.Cols - 1 >= zmaxii And zmaxii > 0 Then
                ' With another first row, rows 0 to FaistRow are kept and the rest cleared;
                ' FaistRow 3 with 4 table rows needs 4 + 3 - 1 < g.Rows, i.e. at least 7 rows, and
                ' fills rows 3 to 6.
                If datatab.Rows.Count + FaistRow - 1 < g.Rows And datatab.Rows.Count > 0 Then
                    g.AutoRedraw = False
                    HangIImax = g.Rows
                    g.Rows = FaistRow + 1
                    g.Rows = HangIImax
                    For Hang_ii = 0 To datatab.Rows.Count - 1
                        For Jzuii = 1 To zmaxii
                            g.Cell(Hang_ii + FaistRow, Jzuii).Text = datatab.Rows(Hang_ii)(h行头ii(Jzuii)).ToString
                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' AutoFits columns 1 onward; column 0, the row-header column, keeps its width.
    ''' </summary>
    Public Sub AutoFit自动调整列宽(ByVal g As FlexCell.Grid)
        Dim Y As Integer
        For Y = 1 To g.Cols - 1
            g.Column(Y).AutoFit()
        Next Y
    End Sub


    ''' <summary>
    ''' Returns True when the grid's data rows match the table row for row, in order, on the listed
    ''' columns. Glie holds grid header names and Tablie table column names, paired by position. A
    ''' missing table gives False. A header-only grid against an empty table gives True, while a
    ''' row-count difference gives False. Values are compared as text, cell text against the value's
    ''' ToString, case-sensitively. A header name not found resolves to column 0 through
    ''' GetColindex.
    ''' </summary>
    Public Function DiuBi对比(ByVal G As FlexCell.Grid, ByVal Tab As System.Data.DataTable, ByVal Glie As String, ByVal Tablie As String) As Boolean
        If Tab Is Nothing Then Return False

        If G.Rows = 1 Then

            If Tab.Rows.Count = 0 Then Return True


        End If

        If G.Rows - 1 <> Tab.Rows.Count Then Return False

        Dim zu数 As Integer
        zu数 = glei.ts.ZuShu(Glie)
        Dim a(zu数) As Integer
        Dim b(zu数) As String
        For i = 1 To zu数
            a(i) = GetColindex(glei.ts.QuShu(Glie, i), G, 0)
            b(i) = glei.ts.QuShu(Tablie, i)
        Next
        For i = 0 To Tab.Rows.Count - 1
            For ii = 1 To zu数
                If Tab.Rows(i)(b(ii)).ToString <> G.Cell(i + 1, a(ii)).Text Then Return False
            Next
        Next

        Return True
    End Function
    ''' <summary>
    ''' Builds an empty DataTable whose column names come from lie and whose types come from types,
    ''' paired by position. Each type text goes through Type.GetType, so it needs a full name such
    ''' as "System.String". When lie has no entries the function returns Nothing.
    ''' </summary>
    Public Function Get生成datatab(ByVal lie As String, ByVal types As String) As System.Data.DataTable
        Dim i As Integer
        Dim zuS As Integer
        zuS = glei.ts.ZuShu(lie)
        If zuS > 0 Then
            Dim dtc As System.Data.DataColumn
            Dim dtt As New System.Data.DataTable
            For i = 1 To zuS
                dtc = New System.Data.DataColumn()
                dtc.DataType = System.Type.GetType(glei.ts.QuShu(types, i))
                dtc.ColumnName = glei.ts.QuShu(lie, i)
                dtt.Columns.Add(dtc)
            Next
            Get生成datatab = dtt
        End If
    End Function
    ''' <summary>
    ''' Sorts the grid's data rows by the selected columns and writes them back. A selection
    ''' starting in column 0 does nothing. The grid is first copied into a table whose columns are
    ''' named t1, t2, ..., so duplicate header texts cannot clash. desc小到大 True gives "ASC" and
    ''' False gives " desc".
    ''' </summary>
    Public Sub Paixu排序(ByVal g As FlexCell.Grid, ByVal b表头行 As String, Optional ByVal desc小到大 As Boolean = True)
        Dim datatab As New System.Data.DataTable
        Dim reDaias As Integer
        Dim KeByi As Integer
        Dim qijsz As Integer
        Dim rk, rkveai, rsj, Hangu As String
        Dim iA, IB As Integer
        Dim mainLieStr1, MainLieStr2 As String
        Dim temp1 As String

        ' The copy skips rows that are wholly empty and reads nothing unless there are at least
        ' two data rows below the header, so a single data row leaves the table empty and the grid
        ' untouched.
        datatab = GridToDatatab直接生成表分数据类型(g, CInt(b表头行), True)

        If datatab.Rows.Count > 0 Then
            If g.Selection.FirstCol > 0 Then
                mainLieStr1 = ""
                For I = g.Selection.FirstCol To g.Selection.LastCol
                    If mainLieStr1 = "" Then
                        mainLieStr1 = datatab.Columns(I - 1).ColumnName
                    Else
                        mainLieStr1 = mainLieStr1 & "," & datatab.Columns(I - 1).ColumnName
                    End If
                Next
                Dim dts1 As New System.Data.DataTable
                If desc小到大 = True Then
                    dts1 = glei.ToDataTabDesc(datatab, mainLieStr1, "ASC")
                Else
                    dts1 = glei.ToDataTabDesc(datatab, mainLieStr1, " desc")
                End If
                g.AutoRedraw = False
                temp1 = b表头行
                ' First data row is the header row plus one, e.g. header "0" gives row 1. All rows
                ' from there are blanked before the sorted rows are written, so rows that were
                ' empty end up below the sorted data.
                reDaias = CInt(CDbl(temp1) + 1)
                qijsz = g.Rows - 1
                IB = g.Cols - 1
                For IA = reDaias To qijsz
                    For KeByi = 1 To IB
                        g.Cell(IA, KeByi).Text = ""

                    Next KeByi

                Next IA

                For IA = 0 To datatab.Rows.Count - 1
                    For KeByi = 1 To g.Cols - 1
                        g.Cell(IA + reDaias, KeByi).Text = dts1.Rows(IA)(KeByi - 1).ToString
                    Next
                Next
                g.AutoRedraw = True
                g.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the grid below header row b表头行 into a new DataTable. Columns whose Mask equals enum
    ''' value 6 become Double and the rest String. Names come from the header row, or are "t" plus
    ''' the column index when chongfu表头名重 is True. Only rows with at least one non-empty cell are
    ''' added; empty cells stay DBNull.
    ''' </summary>
    Public Function GridToDatatab直接生成表分数据类型(ByVal g As FlexCell.Grid, ByVal b表头行 As Integer, Optional ByVal chongfu表头名重 As Boolean = False) As System.Data.DataTable
        Dim dtt As New System.Data.DataTable
        Dim dttrow As System.Data.DataRow
        Dim dataFlag As Boolean
        Dim KekeaK, NeiKe As Integer
        If chongfu表头名重 = False Then
            For KekeaK = 1 To g.Cols - 1
                If g.Column(KekeaK).Mask = CType(6, FlexCell.MaskEnum) Then
                    dtt.Columns.Add(g.Cell(b表头行, KekeaK).Text, Type.GetType("System.Double"))
                Else
                    dtt.Columns.Add(g.Cell(b表头行, KekeaK).Text, Type.GetType("System.String"))
                End If

            Next
        Else
            For KekeaK = 1 To g.Cols - 1
                If g.Column(KekeaK).Mask = CType(6, FlexCell.MaskEnum) Then
                    dtt.Columns.Add("t" & KekeaK.ToString, Type.GetType("System.Double"))
                Else
                    dtt.Columns.Add("t" & KekeaK.ToString, Type.GetType("System.String"))
                End If

            Next

        End If
        ' Data is read only when more than one row lies below the header: header 0 with g.Rows = 2
        ' gives 2 - 1 - 0 = 1, so just the empty typed table is returned.
        If g.Rows - 1 - b表头行 > 1 Then
            dataFlag = False
            For NeiHan = b表头行 + 1 To g.Rows - 1
                dttrow = Nothing
                dttrow = dtt.NewRow()
                dataFlag = False
                For NeiKe = 1 To g.Cols - 1
                    If g.Cell(NeiHan, NeiKe).Text <> "" Then
                        ' Cell text is stored into the column at index NeiKe-1, so a Double column
                        ' converts the text on assignment and text in it must parse as a number.
                        dttrow(NeiKe - 1) = g.Cell(NeiHan, NeiKe).Text
                        dataFlag = True
                    End If
                Next
                If dataFlag = True Then dtt.Rows.Add(dttrow)

            Next
            Return dtt
        Else
            Return dtt
        End If

    End Function
    ''' <summary>
    ''' Copies the rectangle row1..row2, col1..col2 into a new table built by
    ''' GetNewDateTableStrOrDouble新表 from a generated name list. Names run col1, col2, and so on:
    ''' col1 = 3 and col2 = 5 give "col1,col2,col3", and grid column 4 lands in table column index
    ''' 1. Every row is added even when blank, so table row i matches grid row row1 + i.
    ''' </summary>
    Public Function GridRowColToDatatab(ByVal row1 As Integer, ByVal row2 As Integer, ByVal col1 As Integer, ByVal col2 As Integer, ByVal g As FlexCell.Grid) As DataTable
        Dim kebi As Integer
        Dim dabi1 As Integer
        Dim re As Integer
        Dim dtt As DataTable = New DataTable
        Dim dttrow As DataRow
        Dim dc As DataColumn
        Dim mianlieleft, lieleft As String
        mianlieleft = ""
        dabi1 = 1
        For kebi = col1 To col2
            If mianlieleft = "" Then
                mianlieleft = "col1"
            Else
                mianlieleft = mianlieleft & ",col" & Trim(dabi1.ToString)
            End If
            dabi1 = dabi1 + 1
        Next
        dtt = glei.GetNewDateTableStrOrDouble新表(mianlieleft, "")
        For re = row1 To row2
            dttrow = dtt.NewRow()
            For kebi = col1 To col2
                If g.Cell(re, kebi).Text <> "" Then
                    dttrow(kebi - col1) = g.Cell(re, kebi).Text
                End If
            Next
            dtt.Rows.Add(dttrow)
        Next
        Return dtt
    End Function
    ''' <summary>
    ''' Builds a table whose column names come from the header row text, after glei.ts.TC填充空值
    ''' processes that comma-joined list; grid column k writes to the k-th processed name. Only
    ''' non-empty rows are added. With fewer than two data rows, the result is the table with header
    ''' columns and no rows when the header row exists. Otherwise a message box is shown and Nothing
    ''' is returned.
    ''' </summary>
    Public Function GridToDatatab直接生成表(ByVal g As FlexCell.Grid, ByVal b表头行 As Integer) As System.Data.DataTable
        Dim dtt As New System.Data.DataTable
        Dim kebi As String
        Dim keyai() As String
        Dim dataFlag As Boolean
        Dim zu数 As Integer
        Dim dttrow As DataRow
        If g.Rows - 1 - b表头行 > 1 Then
            kebi = GetHangZu行的分列内容(g, CStr(b表头行))
            kebi = glei.ts.TC填充空值(kebi)
            zu数 = glei.ts.ZuShu(kebi)
            ReDim keyai(zu数)
            For i = 1 To zu数
                keyai(i) = glei.ts.QuShu(kebi, i)
            Next
            dtt = glei.GetNewDateTableStrOrDouble新表(kebi, "")
            dataFlag = False
            For NeiHan = b表头行 + 1 To g.Rows - 1
                dttrow = Nothing
                dttrow = dtt.NewRow()
                dataFlag = False
                For NeiKe = 1 To g.Cols - 1
                    If g.Cell(NeiHan, NeiKe).Text <> "" Then
                        dttrow(keyai(NeiKe)) = g.Cell(NeiHan, NeiKe).Text
                        dataFlag = True
                    End If
                Next
                If dataFlag = True Then dtt.Rows.Add(dttrow)

            Next
            GridToDatatab直接生成表 = dtt
        Else
            If b表头行 <= g.Rows - 1 Then
                dtt = glei.GetNewDateTableStrOrDouble新表(GetHangZu行的分列内容(g, CStr(b表头行)), "")
                GridToDatatab直接生成表 = dtt
            Else
                MsgBox("指定的行不对头 在 GridToDatatab直接生成表 中")

            End If
        End If

    End Function

    ''' <summary>
    ''' Joins the text of columns 1 onward in the given row with commas, keeping empty cells as
    ''' empty items: "a","","c" gives "a,,c". The row number arrives as a string and goes through
    ''' CInt, and a grid with no data columns returns "".
    ''' </summary>
    Public Function GetHangZu行的分列内容(ByVal g As FlexCell.Grid, ByVal hang As String) As String
        Dim zui As Integer
        Dim ii As Integer
        zui = 0
        GetHangZu行的分列内容 = ""
        For ii = 1 To g.Cols - 1
            If ii = 1 Then
                GetHangZu行的分列内容 = g.Cell(CInt(hang), ii).Text
            Else
                GetHangZu行的分列内容 = GetHangZu行的分列内容 & "," & g.Cell(CInt(hang), ii).Text
            End If
        Next

    End Function
    ''' <summary>
    ''' Clears tab's rows, then adds one table row per grid data row. Grid columns named in Glie are
    ''' copied into table columns named in tablie, paired by position, and only non-empty cells are
    ''' stored. The first listed grid column acts as the key. tab must be an existing table whenever
    ''' rows are to be added, because rows are made with tab.NewRow.
    ''' </summary>
    Public Sub GridToDataTab(ByVal g As FlexCell.Grid, ByRef tab As System.Data.DataTable, ByVal Glie As String, ByVal tablie As String, Optional ByVal chongfu主列不能重复 As Boolean = False, Optional ByVal kong主列可以为空 As Boolean = False)
        Dim hang, hei As Integer, zuS As Integer, ii As Integer
        Dim zk As Boolean
        Dim tabRow As System.Data.DataRow
        Dim Gethang_col_col() As Integer
        Dim leGlie, Getlerows() As String
        Dim biaotiao As Boolean

        zuS = glei.ts.ZuShu(Glie)
        ' The table is emptied before any checks, so even an empty grid or empty list leaves tab
        ' with no rows.
        If Not tab Is Nothing Then tab.Rows.Clear()
        If zuS > 0 And g.Rows > 1 Then
            ReDim Gethang_col_col(zuS), Getlerows(zuS)

            For i = 1 To zuS
                Gethang_col_col(i) = GetColindex(glei.ts.QuShu(Glie, i), g, 0)
                Getlerows(i) = glei.ts.QuShu(tablie, i)
            Next
            For i = 1 To g.Rows - 1 '控制网格行
                ' Unless kong主列可以为空 is True, rows whose key cell is empty are skipped.
                If kong主列可以为空 = True Then
                    biaotiao = False
                Else
                    If g.Cell(i, Gethang_col_col(1)).Text = "" Then
                        '有没有主列信息的直接 不加到datatab中
                        biaotiao = True
                    Else
                        biaotiao = False
                    End If
                End If
                If biaotiao = False Then
                    If chongfu主列不能重复 = False Then  '可以重复记见行直接 加到Tab表中

                        tabRow = tab.NewRow()
                        For ii = 1 To zuS
                            If g.Cell(i, Gethang_col_col(ii)).Text <> "" Then
                                ' In the duplicates-allowed branch a value is stored only when the
                                ' mapped grid column also has non-empty header text in row 0.
                                If g.Cell(0, Gethang_col_col(ii)).Text <> "" Then tabRow(Getlerows(ii)) = g.Cell(i, Gethang_col_col(ii)).Text
                            End If
                        Next
                        tab.Rows.Add(tabRow)

                    Else '不得重复判定后加入到table表中

                        '以第一列作为判定
                        If tab.Rows.Count > 0 Then
                            zk = False

                            For kk = 0 To tab.Rows.Count - 1
                                If g.Cell(i, Gethang_col_col(1)).Text = tab.Rows(kk)(Getlerows(1)).ToString Then
                                    zk = True
                                    Exit For
                                End If
                            Next
                            If zk = False Then
                                tabRow = tab.NewRow()
                                For ii = 1 To zuS
                                    If g.Cell(i, Gethang_col_col(ii)).Text <> "" Then
                                        tabRow(Getlerows(ii)) = g.Cell(i, Gethang_col_col(ii)).Text
                                    End If
                                Next
                                tab.Rows.Add(tabRow)
                            End If

                        Else '表中没有行直接添加
                            tabRow = tab.NewRow()
                            For ii = 1 To zuS
                                If g.Cell(i, Gethang_col_col(ii)).Text <> "" Then
                                    tabRow(Getlerows(ii)) = g.Cell(i, Gethang_col_col(ii)).Text
                                End If
                            Next
                            tab.Rows.Add(tabRow)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Empties column col from the start row to the last row, but only when the start row is below
    ''' the last row index: with Rows = 5 a start of 4 changes nothing.
    ''' </summary>
    Public Sub qingChu清除(ByVal str开始行 As Integer, ByVal col As Integer, ByVal g As FlexCell.Grid)
        If g.Rows - 1 > str开始行 Then
            For ll = str开始行 To g.Rows - 1
                g.Cell(ll, col).Text = ""
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes table values into grid columns whose header text matches entries of lie, reading the
    ''' table column named by the matching entry of datalie. Names are trimmed before comparing.
    ''' Nothing is cleared first, so unmapped columns and rows past the table keep their old text.
    ''' </summary>
    Public Sub DataToGridcol不清除(ByVal datatab As System.Data.DataTable, ByVal lie As String, ByVal datalie As String, ByVal g As FlexCell.Grid, Optional ByVal StrRow As Integer = 0, Optional ByVal DataStrRow As Integer = 1)
        Dim Hang_i, Hangmax, Jzu, Izu, Jzumax As Integer
        Dim zmax As Integer
        Dim h行头() As String
        Dim Hang_ii, Hangmax2, Jzumax2, Izu2, jzu2 As Integer
        Dim zmax2 As Integer
        Dim h行头2() As String

        If StrRow = 0 Then
            ' Map from grid column index to table column name, with indexes 0 to 100; columns with
            ' no match stay Nothing, which equals "" and is skipped when writing.
            ReDim h行头(100)
            zmax = glei.ts.ZuShu(lie)
            If zmax > 0 And g.Cols > 1 Then

                ' Header row 0 case: the table must have at least one row and fewer rows than the
                ' grid. Table row 0 goes to grid row DataStrRow and the rest follow downward.
                If datatab.Rows.Count < g.Rows And datatab.Rows.Count > 0 Then

                    For Izu = 1 To zmax
                        For Jzu = 1 To g.Cols - 1
                            If g.Cell(0, Jzu).Text = Trim(glei.ts.QuShu(lie, Izu)) Then
                                h行头(Jzu) = Trim(glei.ts.QuShu(datalie, Izu))
                            End If
                        Next Jzu
                    Next Izu
                    g.AutoRedraw = False
                    For Hang_i = DataStrRow To datatab.Rows.Count + DataStrRow - 1
                        For Jzu = 1 To g.Cols
                            If h行头(Jzu) <> "" Then
                                g.Cell(Hang_i, Jzu).Text = datatab.Rows(Hang_i - DataStrRow)(h行头(Jzu)).ToString
                            End If

                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If
        Else

            ReDim h行头2(100)
            zmax2 = glei.ts.ZuShu(lie)
            ' Header row StrRow case: headers are read from that row and data starts just below
            ' it. The table must fit strictly below: StrRow 2 with 10 grid rows allows at most 6
            ' table rows, written to rows 3 to 8.
            If zmax2 > 0 And g.Cols > 1 And g.Rows - 1 > StrRow Then

                If datatab.Rows.Count < g.Rows - StrRow - 1 And datatab.Rows.Count > 0 Then

                    For Izu2 = 1 To zmax2
                        For jzu2 = 1 To g.Cols - 1
                            If g.Cell(StrRow, jzu2).Text = Trim(glei.ts.QuShu(lie, Izu2)) Then
                                h行头2(jzu2) = Trim(glei.ts.QuShu(datalie, Izu2))
                            End If
                        Next
                    Next
                    g.AutoRedraw = False
                    For Hang_ii = 1 + StrRow To datatab.Rows.Count + StrRow
                        For Jzu2 = 1 To g.Cols
                            If h行头2(Jzu2) <> "" Then
                                g.Cell(Hang_ii, Jzu2).Text = datatab.Rows(Hang_ii - 1 - StrRow)(h行头2(Jzu2)).ToString
                            End If

                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same header-name mapping as DataToGridcol不清除. It can also write values from the table
    ''' columns in TagTabLie into the Tag of cells in chosen grid columns, and can clear the grid
    ''' first. A missing table returns at once.
    ''' </summary>
    Public Sub DataToGridcol(ByVal datatab As System.Data.DataTable, ByVal lie As String, ByVal datalie As String, ByVal g As FlexCell.Grid, Optional ByVal StrRow As Integer = 0, Optional ByVal DataStrRow As Integer = 1, Optional ByVal TagTabLie As String = "", Optional ByVal TagGridLie As String = "0", Optional ByVal DataStrRow为1时不清原内容 As Boolean = False)
        Dim Hang_i, Hangmax, Jzu, Izu, Jzumax As Integer
        Dim zmax As Integer
        Dim h行头() As String
        Dim Hang_ii, Hangmax2, Jzumax2, Izu2, jzu2 As Integer
        Dim zmax2 As Integer
        Dim h行头2() As String
        Dim h行头tag(), H行头tag2 As String
        Dim taggridAA() As Integer
        Dim tagZu, tagzu2 As Integer
        Dim reecolName As Integer
        Dim AA As Integer
        If datatab Is Nothing Then
            Exit Sub
        End If
        If TagTabLie <> "" Then
            tagZu = glei.ts.ZuShu(TagTabLie)
            ReDim h行头tag(tagZu)
            ReDim taggridAA(tagZu)
            For tagtBi = 1 To tagZu
                h行头tag(tagtBi) = glei.ts.QuShu(TagTabLie, tagtBi)
            Next
        End If
        If StrRow = 0 Then
            ReDim h行头(100)
            zmax = glei.ts.ZuShu(lie)
            If zmax > 0 And g.Cols > 1 Then

                If datatab.Rows.Count < g.Rows And datatab.Rows.Count > 0 Then

                    For Izu = 1 To zmax
                        For Jzu = 1 To g.Cols - 1
                            If g.Cell(0, Jzu).Text = Trim(glei.ts.QuShu(lie, Izu)) Then
                                h行头(Jzu) = Trim(glei.ts.QuShu(datalie, Izu))
                            End If
                        Next Jzu
                    Next Izu
                    ' With several tag columns, TagGridLie lists grid header names matched by
                    ' position; a name not found leaves its entry at 0, so that tag goes to column
                    ' 0.
                    If TagTabLie <> "" And tagZu > 1 Then

                        For tagtBi = 1 To tagZu
                            For tagtAi = 1 To g.Cols - 1

                                If g.Cell(0, tagtAi).Text = Trim(glei.ts.QuShu(TagGridLie, tagtBi)) Then taggridAA(tagtBi) = tagtAi
                            Next
                        Next

                    ElseIf TagTabLie <> "" And tagZu = 1 Then
                        ' With one tag column, TagGridLie "0" targets column 0, a positive number
                        ' targets that index (Val("2") gives column 2), and any other text is
                        ' matched against header names.
                        If TagGridLie = "0" Then
                            taggridAA(1) = 0
                        ElseIf Val(TagGridLie) > 0 Then
                            taggridAA(1) = CInt(Val(TagGridLie))
                        Else
                            For tagtBi = 1 To g.Cols - 1
                                If g.Cell(0, tagtBi).Text = Trim(TagGridLie) Then
                                    taggridAA(1) = tagtBi

                                End If
                            Next
                        End If


                    End If
                    g.AutoRedraw = False
                    ' Only when writing starts at row 1 and the keep flag is False are all data
                    ' rows emptied by shrinking to one row and growing back; the StrRow branch
                    ' never clears.
                    If DataStrRow = 1 And DataStrRow为1时不清原内容 = False Then
                        reecolName = g.Rows
                        g.Rows = 1
                        g.Rows = reecolName
                    End If
                    For Hang_i = DataStrRow To datatab.Rows.Count + DataStrRow - 1

                        If TagTabLie <> "" Then

                            For tagtBi = 1 To tagZu
                                ' Tags are set before the row's text, from the same table row as
                                ' the text.
                                g.Cell(Hang_i, taggridAA(tagtBi)).Tag = datatab.Rows(Hang_i - DataStrRow)(h行头tag(tagtBi)).ToString
                            Next
                        End If
                        For Jzu = 1 To g.Cols
                            If h行头(Jzu) <> "" Then
                                g.Cell(Hang_i, Jzu).Text = datatab.Rows(Hang_i - DataStrRow)(h行头(Jzu)).ToString
                            End If

                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If
        Else

            ReDim h行头2(100)
            zmax2 = glei.ts.ZuShu(lie)
            If zmax2 > 0 And g.Cols > 1 And g.Rows - 1 > StrRow Then

                If datatab.Rows.Count < g.Rows - StrRow - 1 And datatab.Rows.Count > 0 Then

                    For Izu2 = 1 To zmax2
                        For jzu2 = 1 To g.Cols - 1
                            If g.Cell(StrRow, jzu2).Text = Trim(glei.ts.QuShu(lie, Izu2)) Then
                                h行头2(jzu2) = Trim(glei.ts.QuShu(datalie, Izu2))

                            End If
                        Next
                    Next
                    If TagTabLie <> "" And tagZu > 1 Then

                        For tagtBi = 1 To tagZu
                            For tagtAi = 1 To g.Cols - 1

                                If g.Cell(StrRow, tagtAi).Text = Trim(glei.ts.QuShu(TagGridLie, tagtBi)) Then taggridAA(tagtBi) = tagtAi
                            Next
                        Next

                    ElseIf TagTabLie <> "" And tagZu = 1 Then
                        If TagGridLie = "0" Then
                            taggridAA(1) = 0
                        ElseIf Val(TagGridLie) > 0 Then
                            taggridAA(1) = CInt(Val(TagGridLie))
                        Else
                            For tagtBi = 1 To g.Cols - 1
                                If g.Cell(StrRow, tagtBi).Text = Trim(TagGridLie) Then taggridAA(1) = tagtBi

                            Next
                        End If

                    End If

                    g.AutoRedraw = False

                    For Hang_ii = 1 + StrRow To datatab.Rows.Count + StrRow
                        If TagTabLie <> "" Then
                            For tagtBi = 1 To tagZu
                                g.Cell(Hang_ii, taggridAA(tagtBi)).Tag = datatab.Rows(Hang_ii - 1 - StrRow)(h行头tag(tagtBi)).ToString

                            Next
                        End If

                        For Jzu2 = 1 To g.Cols
                            If h行头2(Jzu2) <> "" Then
                                g.Cell(Hang_ii, Jzu2).Text = datatab.Rows(Hang_ii - 1 - StrRow)(h行头2(Jzu2)).ToString
                            End If

                        Next
                    Next
                    g.AutoRedraw = True
                    g.Refresh()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Copies table values into the grid, mapping grid header names in GcolName to table column
    ''' names in tabName by position. With tabRow多行 False, tabRow is a single table row index
    ''' written into grid row G开始row.
    ''' </summary>
    Public Sub SetDatatabRowToGridRow数据指定行到表指定行(ByVal G As FlexCell.Grid, ByVal G开始row As Integer, ByVal GcolName As String, ByVal Tab As System.Data.DataTable, ByVal tabRow As String, ByVal tabName As String, Optional ByVal tabRow多行 As Boolean = False)


        Dim zu数 As Integer
        zu数 = glei.ts.ZuShu(GcolName)
        Dim a(zu数) As Integer
        Dim b(zu数) As String
        For i = 1 To zu数
            a(i) = GetColindex(glei.ts.QuShu(GcolName, i), G, 0)
            b(i) = glei.ts.QuShu(tabName, i)
        Next
        If tabRow多行 = False Then
            For i = 1 To zu数
                G.Cell(G开始row, a(i)).Text = Tab.Rows(CInt(tabRow))(b(i)).ToString
            Next
        Else
            Dim gangDabi1, gangDabi2 As Integer
            Dim chazhi As Integer

            ' With several rows, tabRow's two parts give the first and last table rows, and they
            ' are copied in order from G开始row. Parts 2 and 4 with a start row of 1 fill grid rows
            ' 1 to 3 from table rows 2 to 4; chazhi is the offset between the two row numbers.
            gangDabi1 = CInt(Int(Val(glei.ts.GetGangText树杠(tabRow, TextSet.TextSet.Gang树杠前后.树杠前))))
            gangDabi2 = CInt(Int(Val(glei.ts.GetGangText树杠(tabRow, TextSet.TextSet.Gang树杠前后.树杠后))))
            chazhi = gangDabi1 - G开始row
            For I = G开始row To (gangDabi2 - gangDabi1) + G开始row
                For C = 1 To zu数
                    G.Cell(I, a(C)).Text = Tab.Rows(I + chazhi)(b(C)).ToString
                Next
            Next

        End If


    End Sub
    ''' <summary>
    ''' Looks up the values of grid column gcol in tab through glei.TStoTab字符串联 and overwrites the
    ''' column with column 1 of the result. The lookup text comes from gridtotext行变文本, which drops
    ''' empty cells, and result row i-1 is written to grid row i, whichever rows held the source
    ''' values.
    ''' </summary>
    Public Sub LianJie列覆盖联接(ByVal g As FlexCell.Grid, ByVal gcol As Integer, ByVal tab As System.Data.DataTable, ByVal tabcol As String, ByVal gettabcol As String)
        If g.Rows > 1 Then
            Dim gzhi As String
            Dim ctab As New System.Data.DataTable
            gzhi = gridtotext行变文本(g, gcol)
            ctab = glei.TStoTab字符串联(gzhi, tab, tabcol, gettabcol)
            For i = 1 To ctab.Rows.Count
                g.Cell(i, gcol).Text = ctab.Rows(i - 1)(1).ToString
            Next
        End If

    End Sub
    ''' <summary>
    ''' Sets the grid to one column per name plus column 0, writes the names into row 0, and sets
    ''' widths. An empty kuan AutoFits each column to its contents after the header is written. kuan
    ''' starting with "all" applies the number after it to every column, e.g. "all80" gives 80.
    ''' Otherwise kuan is read as a per-column list. Any width below 10, including unreadable
    ''' entries, is raised to 10.
    ''' </summary>
    Public Sub setGeShi(ByVal name As String, ByVal kuan As String, ByVal g As FlexCell.Grid, Optional ByVal s刷新AutoRedraw As Boolean = True)
        Dim Fanzhi As Integer
        Dim zuZu As Integer
        Dim i As Integer, C As Integer
        zuZu = glei.ts.ZuShu(name)
        If s刷新AutoRedraw = True Then
            g.AutoRedraw = False
        End If
        If zuZu > 0 Then
            g.Cols = zuZu + 1
            If CStr(Strings.Left(kuan, 3)) = "all" Then
                C = CInt(Val(Mid(kuan, 4, Len(kuan))))
            End If

            For i = 1 To g.Cols - 1
                g.Cell(0, i).Text = glei.ts.QuShu(name, i)
                If kuan = "" Then
                    g.Column(i).AutoFit()
                Else
                    If C > 0 Then
                        Fanzhi = C
                    Else
                        Fanzhi = CInt(Int(Val(glei.ts.QuShu(kuan, i))))
                    End If

                    If Fanzhi < 10 Then Fanzhi = 10
                    g.Column(i).Width = CShort(Fanzhi)
                End If
            Next
        End If

        If s刷新AutoRedraw = True Then
            g.AutoRedraw = True
            g.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Locks each column whose row 0 text exactly matches a listed name, or unlocks it when JieSuo
    ''' is True; empty list entries are skipped.
    ''' </summary>
    Public Sub ColLocked(ByVal colname As String, ByVal g As FlexCell.Grid, Optional ByVal JieSuo As Boolean = False)
        Dim zu数 As Integer
        Dim Izu, i, leIGrid As Integer
        Dim XiaoZu As String

        zu数 = glei.ts.ZuShu(colname)
        If zu数 > 0 Then
            For Izu = 1 To zu数
                XiaoZu = glei.ts.QuShu(colname, Izu)
                For leIGrid = 1 To g.Cols - 1

                    If XiaoZu <> "" Then
                        If XiaoZu = g.Cell(0, leIGrid).Text Then
                            If JieSuo = False Then
                                g.Column(leIGrid).Locked = True
                            Else
                                g.Column(leIGrid).Locked = False
                            End If

                        End If
                    End If

                Next
            Next


        End If

    End Sub
    ''' <summary>
    ''' Sets MaxLength on every column whose row 0 text exactly matches a listed name; columns not
    ''' named keep their current limit.
    ''' </summary>
    Public Sub MaxLength字符数(ByVal colname As String, ByVal g As FlexCell.Grid, ByVal chang字符长 As Integer)
        Dim zu数 As Integer
        Dim Izu, i, leIGrid As Integer
        Dim XiaoZu As String

        zu数 = glei.ts.ZuShu(colname)
        If zu数 > 0 Then
            For Izu = 1 To zu数
                XiaoZu = glei.ts.QuShu(colname, Izu)
                For leIGrid = 1 To g.Cols - 1
                    If XiaoZu <> "" Then
                        If XiaoZu = g.Cell(0, leIGrid).Text Then
                            g.Column(leIGrid).MaxLength = chang字符长
                        End If

                    End If
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Fills grid columns with values looked up in Tab by a key column. Every grid row's key goes
    ''' into a one-column table "bh", and that table is left-joined with Tab on tabBHcol. The
    ''' returned columns then go into the grid columns named by WgridCol写入的列. An empty target list,
    ''' or fewer returned columns than targets, ends the call without changes.
    ''' </summary>
    Public Sub LianJie_联接表与tab(ByVal G As FlexCell.Grid, ByVal GridBHcol As String, ByVal Tab As System.Data.DataTable, ByVal tabBHcol As String, ByVal GettabCol得到的数据列 As String, ByVal WgridCol写入的列 As String)
        '先输入的是编号

        'gridE编号
        'GridBHcol编号的列
        'tabBHcol编号列
        Dim zu数 As Integer
        Dim Izu As Integer
        Dim gridG(), gridE编号 As Integer
        Dim returntab As System.Data.DataTable
        Dim leIfOR As Integer
        Dim MainTab, SecTab As gl.gl.LianJieBiao联接表结构
        Dim ntab As System.Data.DataTable
        Dim f1 As Integer, F2 As Integer
        Dim dtt As System.Data.DataTable
        Dim dattrow As System.Data.DataRow
        Dim gridhang, gridLie, tablie() As Integer, datatablie As Integer
        If WgridCol写入的列 = "" Then
            Exit Sub
        End If


        ' A key argument that Val reads as 0 is treated as a header name; anything with a leading
        ' number is an index, so "3号" resolves to column 3.
        If Val(GridBHcol) = 0 Then
            gridE编号 = GetColindex(GridBHcol, G, 0)
        Else
            gridE编号 = CInt(Val(GridBHcol))
        End If



        ' A numeric target argument means one column by index; otherwise each listed header name
        ' is resolved, and a name not found gives column 0.
        If Val(WgridCol写入的列) = 0 Then
            zu数 = glei.ts.ZuShu(WgridCol写入的列)
            ReDim gridG(zu数)
            For Izu = 1 To zu数
                gridG(Izu) = GetColindex(glei.ts.QuShu(WgridCol写入的列, Izu), G, 0)
            Next
        Else
            ReDim gridG(1)
            zu数 = 1
            gridG(1) = CInt(Val(WgridCol写入的列))
        End If
        '要插入到的列值
        If glei.ts.ZuShu(GettabCol得到的数据列) < zu数 Then
            Exit Sub
        End If
        dtt = New System.Data.DataTable
        dtt = Get生成datatab("bh", "System.String")
        '构造gird编号tab

        If G.Rows > 1 Then
            For gridhang = 1 To G.Rows - 1
                ' A row is added for every grid row, with the key left DBNull when the cell is
                ' empty, so table row i-1 stays aligned with grid row i.
                dattrow = dtt.NewRow()
                If G.Cell(gridhang, gridE编号).Text <> "" Then
                    dattrow(0) = G.Cell(gridhang, gridE编号).Text
                End If
                dtt.Rows.Add(dattrow)
            Next
            'dtt 返回的只有number编号tab
            '原表的主从结构
            MainTab = Nothing
            SecTab = Nothing
            MainTab.tab = dtt
            MainTab.LianJieCol联接列 = "bh"
            SecTab.tab = Tab
            SecTab.LianJieCol联接列 = tabBHcol
            SecTab.SelectCol返回文本列 = GettabCol得到的数据列
            returntab = New System.Data.DataTable
            '左联接 得到的dataTab 与number 对应的编号
            returntab = glei.LJ_OUTERJoin联接(MainTab, SecTab, gl.gl.连接方式.左联接)
            For gridhang = 1 To G.Rows - 1
                For gridquan = 1 To zu数
                    ' Result row gridhang-1 is read from column 1 onward, skipping result column
                    ' 0. This needs the join result to have one row per grid row, in grid order.
                    G.Cell(gridhang, gridG(gridquan)).Text = returntab.Rows(gridhang - 1)(gridquan).ToString
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Normalises a just-changed cell from a CellChange event. In a text column whose Mask equals
    ''' enum value 6, "%" is removed and the Val result is kept, so "12.5%" becomes "12.5" and "abc"
    ''' becomes "0". Combo columns force the text to an item. Calendar columns reformat the text
    ''' through CDate, and text that will not parse is cleared.
    ''' </summary>
    Public Sub FangZhiCom防止下拉菜单粘贴(ByVal grid1 As FlexCell.Grid, ByVal e As FlexCell.Grid.CellChangeEventArgs)
        Dim str1, str2 As String
        Dim ss As Integer
        If grid1.Cell(e.Row, e.Col).Text <> "" Then
            If grid1.Column(e.Col).CellType = FlexCell.CellTypeEnum.TextBox Then
                If grid1.Column(e.Col).Mask = CType(6, FlexCell.MaskEnum) Then
                    If e.Row > 0 Then
                        If grid1.Cell(e.Row, e.Col).Text <> "" Then
                            str1 = glei.ts.Del删除指定的字符(grid1.Cell(e.Row, e.Col).Text, "%")
                            grid1.Cell(e.Row, e.Col).Text = CStr(Val(str1))
                        End If

                    End If

                End If
            ElseIf grid1.Column(e.Col).CellType = FlexCell.CellTypeEnum.ComboBox Then
                If grid1.ComboBox(e.Col) IsNot Nothing Then
                    ' Only a locked combo is enforced; an unlocked one accepts any typed or pasted
                    ' text.
                    If grid1.ComboBox(e.Col).Locked = False Then
                        Exit Sub
                    End If

                    If grid1.ComboBox(e.Col).Items.Count > 0 Then
                        Dim br As Boolean = False
                        For i = 0 To grid1.ComboBox(e.Col).Items.Count - 1
                            If grid1.ComboBox(e.Col).GetItemText(i) = grid1.Cell(e.Row, e.Col).Text Then
                                br = True

                            End If
                        Next
                        ' With no exact match, items and cell text are compared after
                        ' glei.ts.QuKongQian. The loop does not stop at a hit, so the last
                        ' matching item's text is written. No match at all clears the cell.
                        If br = False Then
                            For i = 0 To grid1.ComboBox(e.Col).Items.Count - 1
                                If glei.ts.QuKongQian(grid1.ComboBox(e.Col).GetItemText(i)) = glei.ts.QuKongQian(grid1.Cell(e.Row, e.Col).Text) Then
                                    br = True
                                    grid1.Cell(e.Row, e.Col).Text = grid1.ComboBox(e.Col).GetItemText(i)
                                End If

                            Next
                            If br = False Then
                                grid1.Cell(e.Row, e.Col).Text = ""
                            End If
                        End If

                    End If
                End If

            ElseIf grid1.Column(e.Col).CellType = FlexCell.CellTypeEnum.Calendar Then


                Try
                    If grid1.Cell(e.Row, e.Col).Text <> "" Then
                        grid1.Cell(e.Row, e.Col).Text = CStr(CDate(grid1.Cell(e.Row, e.Col).Text))
                    End If
                Catch ex As Exception
                    grid1.Cell(e.Row, e.Col).Text = ""
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds Val of every data cell in the column whose header text is col. Returns 0 when the
    ''' header is not found, because GetColindex then gives 0.
    ''' </summary>
    Public Function SumCol合计列(ByVal col As String, ByVal g As FlexCell.Grid) As Double
        Dim gcol As Integer
        SumCol合计列 = 0
        gcol = GetColindex(col, g, 0)
        If gcol > 0 Then
            If g.Rows > 0 Then
                For i = 1 To g.Rows - 1
                    SumCol合计列 = SumCol合计列 + Val(g.Cell(i, gcol).Text)
                Next

            End If
        End If

    End Function
    ''' <summary>
    ''' Appends one row and writes each listed column's sum into it. The new row is empty while
    ''' summing, so it does not affect the totals. A name not found writes its 0 sum into column 0.
    ''' </summary>
    Public Sub sumRgrid合计列写一行(ByVal col As String, ByVal g As FlexCell.Grid)
        If g.Rows > 1 Then
            g.Rows = g.Rows + 1
            Dim zu数 As Integer
            zu数 = glei.ts.ZuShu(col)
            For i = 1 To zu数
                g.Cell(g.Rows - 1, GetColindex(glei.ts.QuShu(col, i), g, 0)).Text = CStr(SumCol合计列(glei.ts.QuShu(col, i), g))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Re-selects the rectangle spanned by the current selection's first and last rows and columns.
    ''' </summary>
    Public Sub Cell选当前格(ByVal Grid1 As FlexCell.Grid)
        Grid1.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).SelectCells()
    End Sub
    ''' <summary>
    ''' Returns the first column, from 1 on, whose text in row StrRow exactly equals name. An empty
    ''' name or no match returns the Integer default 0, and column 0 itself is never matched, so
    ''' callers can test for a result above 0.
    ''' </summary>
    Public Function GetColindex(ByVal name As String, ByVal g As FlexCell.Grid, Optional ByVal StrRow As Integer = 0) As Integer
        If name <> "" Then
            For ll = 1 To g.Cols - 1
                If g.Cell(StrRow, ll).Text = name Then
                    Return ll
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Setting the property colours columns 1 onward of the given row. The selection corners are
    ''' saved first and re-selected afterwards when any of them is above 0. Rows beyond the grid are
    ''' ignored.
    ''' </summary>
    Public WriteOnly Property BackColor(ByVal row As Integer, ByVal G As FlexCell.Grid) As System.Drawing.Color
        Set(ByVal Value As System.Drawing.Color)
            Dim bac As Boolean
            Dim tt As Integer
            If G.Rows > row Then
                Dim gtem(4) As Integer
                gtem(0) = G.Selection.FirstRow
                gtem(1) = G.Selection.FirstCol
                gtem(2) = G.Selection.LastRow
                gtem(3) = G.Selection.LastCol
                G.Range(row, 1, row, G.Cols - 1).BackColor = Value
                For tt = 0 To 3
                    If gtem(tt) > 0 Then
                        bac = True
                    End If
                Next
                If bac = True Then
                    G.Range(gtem(0), gtem(1), gtem(2), gtem(3)).SelectCells()
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Get returns the GetCOl text of the first data row whose Findcol text equals Text, ignoring
    ''' case, or "" when none does. Set writes the value into GetCOl of that first matching row
    ''' only.
    ''' </summary>
    Public Property FindColTextForColzhi找指定列返回定列值(ByVal g As FlexCell.Grid, ByVal Findcol As Integer, ByVal Text As String, ByVal GetCOl As Integer) As String
        Set(ByVal value As String)

            If g.Rows > 1 Then
                For I As Integer = 1 To g.Rows - 1
                    If g.Cell(I, Findcol).Text.ToLower = Text.ToLower Then
                        g.Cell(I, GetCOl).Text = value
                        Exit Property
                    End If
                Next
            End If
        End Set
        Get
            Dim zhi As String = ""
            If g.Rows > 1 Then
                For I As Integer = 1 To g.Rows - 1
                    If g.Cell(I, Findcol).Text.ToLower = Text.ToLower Then
                        zhi = g.Cell(I, GetCOl).Text
                        Return zhi
                    End If
                Next
            End If
            Return zhi

        End Get

    End Property
    ''' <summary>
    ''' Searches cell text for a substring, case-sensitively through InStr, and selects a hit.
    ''' getb(1,*) keeps the first hit in the grid and getb(2,*) the first hit after the current
    ''' selection. The later hit is preferred, and the search wraps to the first hit when nothing
    ''' lies after. Returns a message when text is empty or nothing matches, otherwise Nothing.
    ''' </summary>
    Public Function findGrid(ByVal g As FlexCell.Grid, ByVal text As String, Optional ByVal lie As String = "") As String
        Dim getb(2, 2) As String
        Dim rebias, renekai, getrosbycol, FROMkai, TOkai, gethangcol, geycyi As Integer
        Dim Br(2) As Boolean
        Dim ljR, ljC, jrOFc        As Integer
        If text = "" Then Return "没有输入要查的内容"

        If lie <> "" Then
            If g.Rows > 1 And g.Cols > 1 Then
                Dim lieBi As Integer
                lieBi = GetColindex(lie, g, 0)

                ' With lie given, only that column is searched; a header not found resolves to
                ' column 0. A hit counts as later only when its row is below the selection's first
                ' row.
                For lieFR = 1 To g.Rows - 1
                    If g.Cell(lieFR, lieBi).Text <> "" Then
                        If InStr(g.Cell(lieFR, lieBi).Text, text) > 0 Then
                            If Br(1) = False Then
                                getb(1, 1) = CStr(lieFR)
                                getb(1, 2) = CStr(lieBi)
                            End If
                            Br(1) = True
                            If lieFR > g.Selection.FirstRow Then
                                ' An unset slot is Nothing, which CDbl reads as 0; that is how "no
                                ' later hit yet" is tested.
                                If CDbl(getb(2, 1)) = 0 Then
                                    getb(2, 1) = CStr(lieFR)
                                    getb(2, 2) = CStr(lieBi)
                                End If
                            End If

                        End If
                    End If

                Next
            End If
        End If

        If g.Rows > 1 And g.Cols > 1 And lie = "" Then

            ' In cell mode a hit in the selection's row but further right also counts as later.
            ' Row mode counts only rows below. Selection at row 3 with hits at (2,1), (3,4) and
            ' (5,2): cell mode picks (3,4), row mode picks (5,2).
            If g.SelectionMode <> FlexCell.SelectionModeEnum.ByRow Then

                For reFindblI = 1 To g.Rows - 1
                    For renekaiI = 1 To g.Cols - 1
                        If g.Cell(reFindblI, renekaiI).Text <> "" Then
                            If InStr(g.Cell(reFindblI, renekaiI).Text, text) > 0 Then
                                If Br(1) = False Then
                                    getb(1, 1) = CStr(reFindblI)
                                    getb(1, 2) = CStr(renekaiI)
                                End If
                                Br(1) = True
                                If reFindblI > g.Selection.FirstRow Then
                                    If CDbl(getb(2, 1)) = 0 Then
                                        getb(2, 1) = CStr(reFindblI)
                                        getb(2, 2) = CStr(renekaiI)
                                    End If

                                ElseIf reFindblI = g.Selection.FirstRow Then
                                    If renekaiI > g.Selection.FirstCol Then

                                        If CDbl(getb(2, 1)) = 0 Then
                                            getb(2, 1) = CStr(reFindblI)
                                            getb(2, 2) = CStr(renekaiI)
                                        End If
                                    End If

                                End If

                            End If



                        End If

                    Next
                Next
            Else

                For reFindblI = 1 To g.Rows - 1
                    For renekaiI = 1 To g.Cols - 1
                        If g.Cell(reFindblI, renekaiI).Text <> "" Then
                            If InStr(g.Cell(reFindblI, renekaiI).Text, text) > 0 Then
                                If Br(2) = False Then
                                    getb(1, 1) = CStr(reFindblI)
                                    getb(1, 2) = CStr(renekaiI)
                                End If
                                Br(2) = True
                                If reFindblI > g.Selection.FirstRow Then
                                    If CDbl(getb(2, 1)) = 0 Then
                                        getb(2, 1) = CStr(reFindblI)
                                        getb(2, 2) = CStr(renekaiI)
                                    End If

                                End If

                            End If

                        End If

                    Next


                Next
            End If

            If CDbl(getb(2, 1)) > 0 Then
                ZhidingSelect选择并显示格(CInt(getb(2, 1)), CInt(getb(2, 2)), g)
            Else

                If CDbl(getb(1, 1)) > 0 Then
                    ZhidingSelect选择并显示格(CInt(getb(1, 1)), CInt(getb(1, 2)), g)
                Else
                    Return "没有要找的内容！"
                End If
            End If
        End If

        If lie <> "" Then
            If CDbl(getb(2, 1)) > 0 Then
                ZhidingSelect选择并显示格(CInt(getb(2, 1)), CInt(getb(2, 2)), g)
            Else

                If CDbl(getb(1, 1)) > 0 Then
                    ZhidingSelect选择并显示格(CInt(getb(1, 1)), CInt(getb(1, 2)), g)
                Else
                    Return "没有要找的内容！"
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Selects one cell when both indexes are below the grid's counts; the indexes are not checked
    ''' against 0.
    ''' </summary>
    Public Sub ZhidingSelect选择并显示格(ByVal r As Integer, ByVal c As Integer, ByVal g As FlexCell.Grid)
        If r < g.Rows And c < g.Cols Then
            g.Range(r, c, r, c).SelectCells()
        End If
    End Sub
    '回返行号从第一行开始
    Public Function FindTextForRow(ByVal g As FlexCell.Grid, ByVal lie As String, ByVal zhi As String, Optional ByVal Hl忽略空 As Boolean = True) As Integer
        Dim colbi As Integer
        Dim bia, bic, liebi, liezi(), ii As Integer
        If lie = "" Then Return 0

        If glei.ts.ZuShu(lie) = 1 Then
            colbi = GetColindex(lie, g, 0)
            FindTextForRow = 0
            If g.Rows > 1 Then
                For FindText行数_col = 1 To g.Rows - 1
                    If Hl忽略空 = True Then
                        If g.Cell(FindText行数_col, colbi).Text = zhi And g.Cell(FindText行数_col, colbi).Text <> "" Then
                            FindTextForRow = FindText行数_col
                            Exit For
                        End If
                    Else
                        If g.Cell(FindText行数_col, colbi).Text = zhi Then
                            FindTextForRow = FindText行数_col
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
            ' Several columns: each column is compared with the item of zhi at the same list
            ' position, and every one must match. A column name not found is never counted, so bi
            ' cannot reach liebi and no row is returned.
            liebi = glei.ts.ZuShu(lie)
            ReDim liezi(liebi)
            If g.Rows <= 1 Then
                Return 0
            End If
            '几列转行
            For ii = 1 To liebi
                liezi(ii) = GetColindex(glei.ts.QuShu(lie, ii), g, 0)
            Next
            For bia = 1 To g.Rows - 1
                Dim bi As Integer = 0
                For bic = 1 To liebi
                    If liezi(bic) > 0 Then
                        If g.Cell(bia, liezi(bic)).Text = glei.ts.QuShu(zhi, bic) Then
                            bi = bi + 1
                        End If
                    End If
                Next bic
                If bi = liebi Then
                    Return bia

                End If

            Next
        End If
    End Function
    ''' <summary>
    ''' Returns the first row other than Row whose cells equal text, or 0. Col gives column indexes
    ''' as numbers read through Val, not header names. With several columns, text holds one value
    ''' per column by position, and all must match exactly.
    ''' </summary>
    Public Function FindTextCongFu重复(ByVal Grid As FlexCell.Grid, ByVal Row As Integer, ByVal Col As String, ByVal text As String) As Integer
        Dim renext, liebi, liecow() As Integer
        Dim zuzi() As String
        Dim dd, jj, opj, j As Integer
        Dim brean As Boolean
        FindTextCongFu重复 = 0
        If Grid.Rows > 1 Then
            liebi = glei.ts.ZuShu(Col)
            If liebi = 1 Then
                For jcf = 1 To Grid.Rows - 1
                    If jcf <> Row Then
                        If Grid.Cell(jcf, CInt(Val(Col))).Text = text Then
                            FindTextCongFu重复 = jcf
                            Exit For
                        End If
                    End If
                Next
            Else
                ReDim liecow(liebi), zuzi(liebi)
                For o = 1 To liebi
                    zuzi(o) = glei.ts.QuShu(text, o)
                    liecow(o) = CInt(Val(glei.ts.QuShu(Col, o)))
                Next
                For ls = 1 To Grid.Rows - 1
                    If ls <> Row Then
                        brean = False
                        j = 0
                    Else
                        Continue For
                    End If
                    For lzu = 1 To liebi
                        If Grid.Cell(ls, liecow(lzu)).Text = zuzi(lzu) Then
                            j = j + 1

                        End If
                    Next lzu

                    If j = liebi Then
                        FindTextCongFu重复 = ls
                        Exit For
                    End If

                Next ls

            End If
        End If
    End Function
    ''' <summary>
    ''' Writes fields of datarow into grid row row. Grid columns whose header text matches an entry
    ''' of T列头名 read the field named by the matching entry of z字段名. The map has fixed indexes 0 to
    ''' 100, and unmatched columns are left untouched.
    ''' </summary>
    Public Sub SetWriteRow写入一行(ByVal gg As FlexCell.Grid, ByVal datarow As DataRow, ByVal row As Integer, ByVal T列头名 As String, ByVal z字段名 As String)
        If row < gg.Rows And gg.Cols > 1 And Not T列头名 = "" Then
            Dim zu数, ii, ij As Integer
            zu数 = glei.ts.ZuShu(T列头名)
            Dim liebi(100) As String
            Dim haveb, havec As Integer
            For haveb = 1 To zu数
                For havec = 1 To gg.Cols - 1
                    If gg.Cell(0, havec).Text = glei.ts.QuShu(T列头名, haveb) Then
                        liebi(havec) = glei.ts.QuShu(z字段名, haveb)
                    End If
                Next
            Next

            For ij = 1 To gg.Cols - 1
                If liebi(ij) <> "" Then
                    gg.Cell(row, ij).Text = datarow(liebi(ij)).ToString
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A non-empty zhi returns the header texts of columns 1 onward, joined with commas. An empty
    ''' zhi returns their widths instead, with widths under 5 reported as 5: widths 3 and 80 give
    ''' "5,80".
    ''' </summary>
    Public Function GetColNameAndW(ByVal zhi As String, ByVal g As FlexCell.Grid) As String
        GetColNameAndW = ""
        Dim ii As Integer
        If zhi <> "" Then
            For ii = 1 To g.Cols - 1
                If ii < g.Cols - 1 Then
                    GetColNameAndW = GetColNameAndW & g.Cell(0, ii).Text & ","
                Else
                    GetColNameAndW = GetColNameAndW & g.Cell(0, ii).Text
                End If
            Next
        Else
            For ii = 1 To g.Cols - 1
                If ii < g.Cols - 1 Then
                    If g.Column(ii).Width < 5 Then
                        GetColNameAndW = GetColNameAndW & "5,"
                    Else
                        GetColNameAndW = GetColNameAndW & CStr(CInt(g.Column(ii).Width)) & ","
                    End If

                Else
                    If g.Column(ii).Width < 5 Then
                        GetColNameAndW = GetColNameAndW & "5"
                    Else
                        GetColNameAndW = GetColNameAndW & CStr(CInt(g.Column(ii).Width))
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Counts data rows whose cell in column col is empty; the result stays at its default 0 for a
    ''' grid with no data rows.
    ''' </summary>
    Public Function GetKongGe列中空白格数(ByVal g As FlexCell.Grid, ByVal col As Integer) As Integer
        If g.Rows > 1 Then
            For gi = 1 To g.Rows - 1
                If g.Cell(gi, col).Text = "" Then
                    GetKongGe列中空白格数 = GetKongGe列中空白格数 + 1

                End If
            Next
        End If
    End Function
    '按某一列中的值排序 Desc排序方法，可选，默认为"ASC"，还可选"desc"
    Public Sub Paixu排序(ByVal lie As String, ByVal row1 As Integer, ByVal row2 As Integer, ByVal g As FlexCell.Grid, Optional ByVal FangFa As String = "ASC")
        Dim colbi As Integer
        If Val(lie) > 0 Then
            colbi = CInt(Val(lie))
        Else
            colbi = GetColindex(lie, g, 0)
        End If

        Dim tabno As New System.Data.DataTable
        Dim gjccow, dabi1, rowbi As Integer
        Dim tabnorow As System.Data.DataRow
        For gjccow = 1 To g.Cols - 1 '临时表名字统一为col1、col2、col3....
            tabno.Columns.Add("col" & CStr(gjccow), Type.GetType("System.String"))
        Next

        For rowbi = row1 To row2
            tabnorow = tabno.NewRow()
            For dabi1 = 1 To g.Cols - 1
                If g.Cell(rowbi, dabi1).Text <> "" Then
                    tabnorow(dabi1 - 1) = g.Cell(rowbi, dabi1).Text
                End If
            Next
            tabno.Rows.Add(tabnorow)
        Next
        Dim dataxget As New System.Data.DataTable
        dataxget = glei.ToDataTabDesc(tabno, "col" & CStr(colbi), FangFa)
        For rowbi = row1 To row2
            For dabi1 = 1 To g.Cols - 1
                If g.Cell(rowbi, dabi1).Text <> "" Then
                    g.Cell(rowbi, dabi1).Text = dataxget.Rows(rowbi - row1)(dabi1 - 1).ToString
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Reads or writes the cell in row row under the header named col. A row at or past the grid's
    ''' end, or a name not found, gives "" on read and does nothing on write.
    ''' </summary>
    Public Property MeCell(ByVal gg As FlexCell.Grid, ByVal row As Integer, ByVal col As String) As String
        Set(ByVal Value As String)
            If row < gg.Rows Then
                Dim gcol As Integer
                gcol = GetColindex(col, gg, 0)
                If gcol > 0 Then
                    gg.Cell(row, gcol).Text = Value
                End If

            End If
        End Set
        Get
            MeCell = ""
            If row < gg.Rows Then
                Dim gcol As Integer
                gcol = GetColindex(col, gg, 0)
                If gcol > 0 Then
                    MeCell = gg.Cell(row, gcol).Text
                End If

            End If
        End Get
    End Property
    '以列名清空指定行的内容
    Public Sub claa清除指定行的内容(ByVal gg As FlexCell.Grid, ByVal row As Integer, Optional ByVal col As String = "")
        ' With no col, every cell from column 1 on in the row is emptied. Otherwise only the
        ' listed header columns are emptied, and a name not found resolves to column 0, which is
        ' emptied instead.
        If row < gg.Rows And gg.Cols > 1 Then
            If col = "" Then
                Dim ii As Integer
                For ii = 1 To gg.Cols - 1
                    gg.Cell(row, ii).Text = ""
                Next
            Else
                Dim Zu数 As Integer
                Zu数 = glei.ts.ZuShu(col)
                Dim liebia(Zu数) As Integer
                Dim gi, ii As Integer
                For gi = 1 To Zu数
                    liebia(gi) = GetColindex(glei.ts.QuShu(col, gi), gg, 0)
                Next
                For ii = 1 To Zu数
                    gg.Cell(row, liebia(ii)).Text = ""
                Next
            End If

        End If
    End Sub
    ''' <summary>
    ''' Looks for another data row whose listed columns match row's values ignoring case, and
    ''' returns its number. Returns 0 when row is in the header area, when row has an empty listed
    ''' cell, or when nothing matches. Rows with any empty listed cell are never treated as matches.
    ''' Example: columns A,B with row 5 holding "x","Y" and row 2 "X","y" returns 2.
    ''' </summary>
    Public Function chongming多列重名检测(ByVal g As FlexCell.Grid, ByVal row As Integer, ByVal lie As String, Optional ByVal ColNameRow As Integer = 0) As Integer
        If row <= ColNameRow Then
            Exit Function
        End If
        If row < g.Rows Then

            Dim zubie As Integer
            Dim liegrid(), laibi, nextirow, total, ii, row下一行 As Integer
            Dim liehang As Boolean
            zubie = glei.ts.ZuShu(lie)
            ReDim liegrid(zubie)
            For laibi = 1 To zubie
                liegrid(laibi) = GetColindex(glei.ts.QuShu(lie, laibi), g, ColNameRow)
            Next
            liehang = False
            For ii = 1 To zubie
                If g.Cell(row, liegrid(ii)).Text = "" Then
                    liehang = True
                    Exit For
                End If
            Next

            If liehang = True Then
                Return 0

            End If


            For row下一行 = ColNameRow + 1 To g.Rows - 1

                If row下一行 <> row Then
                    liehang = False
                    For ii = 1 To zubie
                        If g.Cell(row下一行, liegrid(ii)).Text = "" Then
                            liehang = True
                            Exit For
                        End If
                    Next

                    If liehang = False Then
                        Dim bian As Boolean = False
                        Dim iii As Integer
                        For iii = 1 To zubie

                            If g.Cell(row, liegrid(iii)).Text.ToLower <> g.Cell(row下一行, liegrid(iii)).Text.ToLower Then
                                bian = True
                                Exit For
                            End If
                        Next

                        If bian = False Then
                            Return row下一行
                        End If
                    End If
                End If
            Next


        End If
    End Function
    ''' <summary>
    ''' True when any other data row holds the same text in col, ignoring case; an empty cell
    ''' returns False without scanning.
    ''' </summary>
    Public Function GridDetect重名检测(ByVal g As FlexCell.Grid, ByVal row As Integer, ByVal col As Integer) As Boolean

        If g.Cell(row, col).Text = "" Then
            Return False
        End If
        For I As Integer = 1 To g.Rows - 1
            If I <> row Then
                If g.Cell(row, col).Text.ToLower = g.Cell(I, col).Text.ToLower Then
                    GridDetect重名检测 = True
                    Exit For
                End If
            End If

        Next
    End Function
    '按某列的值 计算与指定值相同的数量
    Public Function GetName名称数量(ByVal G As FlexCell.Grid, ByVal Col As String, ByVal zhi As String) As Integer
        Dim bi As Integer = 0
        Dim gcol As Integer
        gcol = GetColindex(Col, G, 0)
        If G.Rows > 1 Then

            For i = 1 To G.Rows - 1
                If G.Cell(i, gcol).Text = zhi Then
                    bi = bi + 1

                End If
            Next
            GetName名称数量 = bi

        End If
    End Function
    ''' <summary>
    ''' Setting the property gives every column whose header text exactly matches a listed name that
    ''' cell type, then refreshes the grid.
    ''' </summary>
    Public WriteOnly Property Celltype(ByVal name As String, ByVal g As FlexCell.Grid) As FlexCell.CellTypeEnum
        Set(ByVal Value As FlexCell.CellTypeEnum)
            Dim zu数 As Integer
            Dim Izu As Integer
            Dim leiG As Integer
            Dim kk As String
            zu数 = glei.ts.ZuShu(name)
            For Izu = 1 To zu数
                For leiG = 1 To g.Cols - 1
                    kk = glei.ts.QuShu(name, Izu)
                    If g.Cell(0, leiG).Text = kk Then
                        g.Column(leiG).CellType = Value
                    End If
                Next
            Next
            g.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Replaces the cell's text with the assigned value only when its current text equals text; an
    ''' empty text argument never replaces anything.
    ''' </summary>
    Public WriteOnly Property Text替换(ByVal G As FlexCell.Grid, ByVal R As Integer, ByVal C As Integer, ByVal text As String) As String
        Set(ByVal Value As String)
            If Not text = "" Then
                If G.Cell(R, C).Text = text Then
                    G.Cell(R, C).Text = Value
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Sets the mask on columns whose header matches a listed name, ignoring case; enum value 6
    ''' also right-aligns those columns.
    ''' </summary>
    Public WriteOnly Property ColumnMask(ByVal name As String, ByVal g As FlexCell.Grid) As FlexCell.MaskEnum
        Set(ByVal Value As FlexCell.MaskEnum)
            If glei.ts.ZuShu(name) = 0 Then Exit Property
            Dim grida() As String
            Dim zu数 As Integer
            zu数 = glei.ts.ZuShu(name)
            ReDim grida(zu数)
            Dim leiG, leiziName As Integer
            For leiziName = 1 To zu数
                grida(leiziName) = glei.ts.QuShu(name, leiziName)
            Next
            For leiG = 1 To g.Cols - 1
                For leiziName = 1 To zu数
                    If g.Cell(0, leiG).Text.ToLower = grida(leiziName).ToLower Then
                        g.Column(leiG).Mask = Value
                        If Value = CType(6, FlexCell.MaskEnum) Then
                            g.Column(leiG).Alignment = FlexCell.AlignmentEnum.RightCenter
                        End If

                    End If
                Next
            Next
        End Set
    End Property
    ''' <summary>
    ''' Sets DecimalLength on columns whose text in header row strrow exactly matches a listed name.
    ''' </summary>
    Public WriteOnly Property DecimalLength小数位数(ByVal name As String, ByVal g As FlexCell.Grid, Optional ByVal strrow As Integer = 0) As Integer
        Set(ByVal Value As Integer)
            If glei.ts.ZuShu(name) = 0 Then Exit Property
            Dim zu数 As Integer
            zu数 = glei.ts.ZuShu(name)
            Dim leiG, leiziName As Integer
            For leiG = 1 To g.Cols - 1
                For leiziName = 1 To zu数
                    If g.Cell(strrow, leiG).Text = glei.ts.QuShu(name, leiziName) Then
                        g.Column(leiG).DecimalLength = Value

                    End If
                Next
            Next
        End Set
    End Property
    ''' <summary>
    ''' Orders and clamps the corners before selecting. The larger row and column go into R1 and c1,
    ''' and both are cut to the last index. Nothing is selected if the larger value is still
    ''' negative, and the smaller is raised to 0. R1 = 2, r2 = 7 on a 5-row grid becomes 4 and 2.
    ''' </summary>
    Public Sub XuanZe选择(ByVal g As FlexCell.Grid, ByVal R1 As Integer, ByVal r2 As Integer, ByVal c1 As Integer, ByVal c2 As Integer)
        Dim v As Integer

        If r2 > R1 Then
            v = R1
            R1 = r2
            r2 = v
        End If
        If c2 > c1 Then
            v = c1
            c1 = c2
            c2 = v
        End If
        If R1 >= g.Rows Then R1 = g.Rows - 1
        If r2 >= g.Rows Then r2 = g.Rows - 1
        If c1 >= g.Cols Then c1 = g.Cols - 1
        If c2 >= g.Cols Then c2 = g.Cols - 1
        If R1 < 0 Then Exit Sub
        If c1 < 0 Then Exit Sub

        If r2 < 0 Then r2 = 0
        If c2 < 0 Then c2 = 0

        g.Range(R1, c1, r2, c2).SelectCells()

    End Sub
    ''' <summary>
    ''' Setting the property aligns every column whose row 0 text exactly matches a listed name;
    ''' nolie列头居中 True also centres those header cells.
    ''' </summary>
    Public WriteOnly Property AlignmentEnum(ByVal name As String, ByVal g As FlexCell.Grid, Optional ByVal nolie列头居中 As Boolean = False) As FlexCell.AlignmentEnum
        Set(ByVal Value As FlexCell.AlignmentEnum)
            Dim zu数 As Integer
            If glei.ts.ZuShu(name) = 0 Then Exit Property
            zu数 = glei.ts.ZuShu(name)
            Dim leiG, leiziName As Integer
            For leiG = 1 To g.Cols - 1
                For leiziName = 1 To zu数
                    If g.Cell(0, leiG).Text = glei.ts.QuShu(name, leiziName) Then
                        g.Column(leiG).Alignment = Value
                        If nolie列头居中 = True Then
                            g.Cell(0, leiG).Alignment = FlexCell.AlignmentEnum.CenterCenter
                        End If

                    End If
                Next
            Next
        End Set
    End Property
    '求选区合计或者计数
    Public Enum fh计算返回
        ''' <summary>
        ''' Chooses the result of GetSel合计或计数: sum, count, sum-and-count text, average, or all three
        ''' as text.
        ''' </summary>
        hj合计 = 0
        js计数 = 1
        hj合计与计数文本 = 2
        qj平均值 = 3
        all合计计数平均 = 4
    End Enum
    ''' <summary>
    ''' Sums and counts the selected non-empty cells, header cells included if selected. Each text
    ''' has "%" and "," removed before Val. "1,234.5" adds 1234.5, "50%" adds 50, and "abc" counts
    ''' but adds 0. Averages are rounded to 5 decimals, and an empty count gives an average of 0.
    ''' </summary>
    Public Function GetSel合计或计数(ByVal grid1 As FlexCell.Grid, ByVal fh返回的值 As SetGrid.fh计算返回) As String

        Dim R1, C2, C1, R2 As Integer
        Dim FIR As Integer

        Dim hjvalue As Decimal
        Dim r As Integer, c As Integer
        Dim jsvalue As Integer
        Dim sa(4) As String

        GetSel合计或计数 = ""
        ' C2 holds the last row and R2 the last column; the swaps below put each pair in ascending
        ' order before looping.
        R1 = grid1.Selection.FirstRow
        C2 = grid1.Selection.LastRow
        C1 = grid1.Selection.FirstCol
        R2 = grid1.Selection.LastCol

        If R1 > C2 Then
            FIR = C2
            C2 = R1
            R1 = FIR
        End If
        If C1 > R2 Then
            FIR = R2
            R2 = C1
            C1 = FIR
        End If
        hjvalue = 0
        jsvalue = 0
        For r = R1 To C2
            For c = C1 To R2
                If grid1.Cell(r, c).Text <> "" Then
                    jsvalue = jsvalue + 1 ' 不为空的计数

                    hjvalue = hjvalue + Val(grid1.Cell(r, c).Text.Replace("%", "").Replace(",", ""))
                End If
            Next
        Next
        If fh返回的值 = SetGrid.fh计算返回.hj合计 Then
            GetSel合计或计数 = hjvalue.ToString
        ElseIf fh返回的值 = SetGrid.fh计算返回.js计数 Then
            GetSel合计或计数 = jsvalue.ToString
        ElseIf fh返回的值 = SetGrid.fh计算返回.hj合计与计数文本 Then
            GetSel合计或计数 = "求和: " + hjvalue.ToString + "  计数: " + jsvalue.ToString()
        ElseIf fh返回的值 = SetGrid.fh计算返回.qj平均值 Then
            If Not jsvalue = 0 Then
                GetSel合计或计数 = Math.Round((hjvalue / jsvalue), 5).ToString
            Else
                GetSel合计或计数 = "0"
            End If
        ElseIf fh返回的值 = SetGrid.fh计算返回.all合计计数平均 Then
            If jsvalue = 0 Then
                GetSel合计或计数 = "求和: " + hjvalue.ToString + "  计数: " + jsvalue.ToString + "  平均值: 0"
            Else
                GetSel合计或计数 = "求和: " + hjvalue.ToString + "  计数: " + jsvalue.ToString + "  平均值: " + _
                                                          Math.Round((hjvalue / jsvalue), 5).ToString

            End If
        End If

    End Function
    ''' <summary>
    ''' Lock direction for Suao锁单元格.
    ''' </summary>
    Public Enum s锁定方式
        sd锁定
        js解锁
    End Enum
    ''' <summary>
    ''' Locks every cell of rows and columns from 1 on, or unlocks them for any value other than
    ''' sd锁定. Row 0 and column 0 are never changed, and a grid with no data row or column is left as
    ''' it is.
    ''' </summary>
    Public Sub Suao锁单元格(ByVal fangfa As s锁定方式, ByVal g As FlexCell.Grid)
        Dim r As Integer, C As Integer
        Dim toR As Integer, toC As Integer
        If g.Rows <= 1 Or g.Cols <= 1 Then
            Return
        End If

        If fangfa = SetGrid.s锁定方式.sd锁定 Then
            For r = 1 To g.Rows - 1
                For C = 1 To g.Cols - 1

                    g.Cell(r, C).Locked = True
                Next
            Next
        Else
            For r = 1 To g.Rows - 1
                For C = 1 To g.Cols - 1
                    g.Cell(r, C).Locked = False
                Next
            Next
        End If

    End Sub
End Class
