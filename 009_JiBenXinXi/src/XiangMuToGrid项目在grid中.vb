' Turns an item list string into an editable two-column name/value grid and handles picking values
' in it. The constructor parses each entry, fills column 1 with the name and column 2 with any
' default, and resolves codes into column 1 Tag values. It then passes the collected defaults to
' sd用户设置锁定, which fills column 0 Tag values with the choices for each row. The event handlers read
' those Tag values: RowColChange decides whether column 2 is a combo box or a button,
' ComboDropDown fills the combo, and ButtonClick opens a SelectGet picker.
Imports System.Windows.Forms
Imports TextSet.ZhiFu任意字符分段
Public Class XiangMuToGrid项目在grid中
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whichever grid the constructor receives.
    ''' </summary>
    Public WithEvents grid1 As FlexCell.Grid
    Private gllei As New gl.gl(True)

    ''' <summary>
    ''' Used after the grid is filled to auto-fit column widths and apply ColLocked to the 项目名
    ''' column.
    ''' </summary>
    Dim bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Each item entry has the form name&amp;default, and the name part may be type:code. An
    ''' example is 项目明细维护:Dept&amp;Sales, with Dept as the code and Sales as the default.
    ''' </summary>
    Sub New(ByVal grid As FlexCell.Grid, ByVal xmname项目名 As String, Optional ByVal moren默认项目值 As String = "")
        grid1 = grid
        grid1.Cell(0, 1).Text = "项目名"
        grid1.Cell(0, 2).Text = "值"
        Dim j As Integer = 0

        ' An empty item list leaves only the header row, which is hidden further down.
        If xmname项目名 = "" Then
            grid1.Rows = 1
        End If


        grid1.MultiSelect = False
        ' Column 1 holds the item names, so users can edit only the value column.
        grid1.Column(1).Locked = True
        If Not xmname项目名 = "" Then
            Dim ms, i, s1, s2 As Integer
            Dim h1, h2 As String

            ms = gllei.ts.ZuShu(xmname项目名)
            h1 = ""

            Dim zify1 As New TextSet.ZhiFu任意字符分段("&")
            If ms > 0 Then
                h2 = ""
                Dim zify2 As New TextSet.ZhiFu任意字符分段(":")
                Dim xm1 As New XiangMu
                Dim data1 As New DataTable
                data1 = xm1.GetTab
                For i = 1 To ms
                    ' Only entries whose name part contains a colon carry a code to resolve. Plain
                    ' entries never get a column 1 Tag.
                    If InStr(gllei.ts.QuShu(xmname项目名, i), ":", CompareMethod.Binary) > 0 Then
                        Dim name1 As String
                        Dim bm1 As String
                        Dim v1 As String
                        name1 = zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 1)
                        bm1 = zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 2)
                        ' v1 keeps the code as written, because the grid text still shows it after
                        ' bm1 may be replaced by a resolved Bid.
                        v1 = bm1
                        If bm1 <> "" Then

                            '处理一下项目明细维护项目查找的问题
                            If name1 = "项目明细维护" Then
                                If data1.Rows.Count > 0 Then
                                    Dim wfi1 As Boolean
                                    wfi1 = False
                                    Dim xi1 As Integer
                                    For xi1 = 0 To data1.Rows.Count - 1
                                        If data1.Rows(xi1).Item("Bid").ToString = gllei.ts.QuKongQian(bm1).ToLower Then
                                            bm1 = gllei.ts.QuKongQian(bm1).ToLower
                                            wfi1 = True
                                            Exit For
                                        End If
                                    Next
                                    If wfi1 = False Then
                                        For xi1 = 0 To data1.Rows.Count - 1
                                            If data1.Rows(xi1).Item("XiangMuName").ToString.ToLower = gllei.ts.QuKongQian(bm1).ToLower Then
                                                bm1 = data1.Rows(xi1).Item("bid").ToString
                                                wfi1 = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If wfi1 = False Then
                                        bm1 = ""
                                    End If
                                End If
                            End If
                        End If
                        ' Each h1 entry is type:resolvedBid:originalCode, and the entries are
                        ' joined with commas so ZuShu and QuShu can read them back below.
                        If h1 = "" Then
                            h1 = zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 1) & ":" & bm1 & ":" & v1
                        Else
                            h1 = h1 & "," & zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 1) & ":" & bm1 & ":" & v1
                        End If
                        If h2 = "" Then
                            h2 = zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 1) & ":" & bm1
                        Else
                            h2 = h2 & "," & zify2.QuShu(zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1), 1) & ":" & bm1
                        End If
                    Else
                        If h2 = "" Then
                            h2 = zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1)
                        Else
                            h2 = h2 & "," & zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1)

                        End If
                    End If
                Next

                If Not (h1 = "") Then
                    j = gllei.ts.ZuShu(h1)
                End If
            End If

            Dim zify22 As New TextSet.ZhiFu任意字符分段(":")
            ' Row 0 is the header, so row i holds entry i.
            grid1.Rows = ms + 1
            grid1.Cols = 3
            Dim xm As XiangMu
            Dim k As Integer
            For i = 1 To ms
                grid1.Cell(i, 1).Text = zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 1)
                If Not zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 2) = "" Then
                    grid1.Cell(i, 2).Text = zify1.QuShu(gllei.ts.QuShu(xmname项目名, i), 2)
                    ' The default is appended to moren as name&value unless that pair is already
                    ' there. sd用户设置锁定 then turns it into a combo choice.
                    moren默认项目值 = gllei.ts.AddTextTo串中无就增加(moren默认项目值, grid1.Cell(i, 1).Text & "&" & grid1.Cell(i, 2).Text)
                End If
                If j > 0 Then
                    For k = 1 To j
                        ' The row text is type:originalCode, so it is compared against fields 1
                        ' and 3 of each h1 entry. For 项目明细维护:Dept, the Tag becomes the Bid that
                        ' resolved from Dept, or blank.
                        If zify22.QuShu(gllei.ts.QuShu(h1, k), 1) & ":" & zify22.QuShu(gllei.ts.QuShu(h1, k), 3) = grid1.Cell(i, 1).Text Then
                            grid1.Cell(i, 1).Tag = zify22.QuShu(gllei.ts.QuShu(h1, k), 2)

                            Exit For
                        End If
                    Next
                End If
            Next

        End If
        sd用户设置锁定(moren默认项目值)
        grid1.Row(0).Visible = False
        bgset.AutoFit自动调整列宽(grid1)
        bgset.ColLocked("项目名", grid1, False)


    End Sub
    ''' <summary>
    ''' For each name&amp;value pair, every row whose column 1 text equals the name gets that value
    ''' in column 2. The cell becomes a combo box, and the value is added once to the row's column 0
    ''' Tag list. ComboDropDown and RowColChange later read that list.
    ''' </summary>
    Private Sub sd用户设置锁定(ByVal bxjlxm As String)
        If bxjlxm <> "" And grid1.Rows > 1 Then
            Dim ms, i1, i2 As Integer
            ms = gllei.ts.ZuShu(bxjlxm)
            Dim zify1 As New TextSet.ZhiFu任意字符分段("&")
            For i1 = 1 To ms
                For i2 = 1 To grid1.Rows - 1

                    If grid1.Cell(i2, 1).Text = zify1.QuShu(gllei.ts.QuShu(bxjlxm, i1), 1) Then

                        grid1.Cell(i2, 2).Text = zify1.QuShu(gllei.ts.QuShu(bxjlxm, i1), 2)
                        grid1.Cell(i2, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                        grid1.Cell(i2, 0).Tag = gllei.ts.AddTextTo串中无就增加(grid1.Cell(i2, 0).Tag, zify1.QuShu(gllei.ts.QuShu(bxjlxm, i1), 2))

                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rows with a resolved Tag use it as the Bid, and the 值4 column comes from XiangMuFenLei for
    ''' the current 账套 and 主体. 账套级项目维护 rows look up the code part by name in zhangtaoxiangmu. All
    ''' other rows pass the raw code part to SelectGet.
    ''' </summary>
    Private Sub Grid1_ButtonClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles grid1.ButtonClick
        If Not grid1.Cell(e.Row, 1).Text = "" Then
            Dim zify As New TextSet.ZhiFu任意字符分段(":")
            Dim sg1 As SelectGet

            If Not grid1.Cell(e.Row, 1).Tag = "" And zify.QuShu(grid1.Cell(e.Row, 1).Text, 1) <> "账套级项目维护" Then

                sg1 = New SelectGet(zify.QuShu(grid1.Cell(e.Row, 1).Text, 1), grid1.Cell(e.Row, 1).Tag)
                sg1.Gty.Col(TongYong.TongYongData.sx属性.项目名5) = grid1.Cell(e.Row, 1).Text & " - 主体级明细"

                Dim data1 As New DataTable
                ' Single quotes in every value are doubled before being concatenated into the SQL
                ' literal.
                data1 = gllei.GetDataTable("select top 1 zhi1 from XiangMuFenLei where zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & _
                                           "' and Zztid='" & Replace(gllei.gShezhi公设置.G_ZhuTi, "'", "''") & "' and Bid='" & Replace(grid1.Cell(e.Row, 1).Tag, "'", "''") & "'")
                If data1.Rows.Count > 0 Then
                    sg1.Gty.Col(TongYong.TongYongData.sx属性.值4) = data1.Rows(0).Item("zhi1").ToString
                End If
            Else
                If zify.QuShu(grid1.Cell(e.Row, 1).Text, 1) <> "账套级项目维护" Then
                    sg1 = New SelectGet(zify.QuShu(grid1.Cell(e.Row, 1).Text, 1), zify.QuShu(grid1.Cell(e.Row, 1).Text, 2))
                Else
                    ' 账套级项目维护 needs a code part. Both a missing code and an unknown name show a
                    ' message and return before any picker opens.
                    If Not zify.QuShu(grid1.Cell(e.Row, 1).Text, 2) = "" Then

                        Dim data1 As New DataTable
                        data1 = gllei.GetDataTable("select top 1 bid,bianmaguize,xiangmuname from zhangtaoxiangmu where zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & _
                                                   "' and xiangmuname='" & Replace(zify.QuShu(grid1.Cell(e.Row, 1).Text, 2), "'", "''") & "'")
                        If data1.Rows.Count > 0 Then

                            sg1 = New SelectGet("账套级项目维护", data1.Rows(0).Item("bid").ToString)
                            sg1.Gty.Col(TongYong.TongYongData.sx属性.值4) = data1.Rows(0).Item("bianmaguize").ToString
                            sg1.Gty.Col(TongYong.TongYongData.sx属性.项目名5) = data1.Rows(0).Item("xiangmuname").ToString & " - 账套级"
                            sg1.Gty.Col(TongYong.TongYongData.sx属性.显示用主要值8) = data1.Rows(0).Item("xiangmuname").ToString
                        Else
                            MsgBox("明细项不在 账套级项目维护 中", MsgBoxStyle.Information, "提示")
                            Exit Sub
                        End If
                    Else
                        MsgBox("没有指定明细项", MsgBoxStyle.Information, "提示")
                        Exit Sub

                    End If
                End If
            End If
            Dim r1 As DataRow
            ' The current cell text is passed to the picker. If nothing is chosen, the cell is
            ' left unchanged.
            r1 = sg1.Gty.ShowForm(grid1.Cell(e.Row, 2).Text)
            If Not r1 Is Nothing Then
                ' The display value goes into the cell text and the unique value into its Tag.
                grid1.Cell(e.Row, 2).Text = r1.Item(sg1.Gty.Col(TongYong.TongYongData.sx属性.显示用主要值8)).ToString
                grid1.Cell(e.Row, 2).Tag = r1.Item(sg1.Gty.Col(TongYong.TongYongData.sx属性.显示用唯一值3)).ToString
            End If

        End If
    End Sub

    Private Sub Grid1_ComboDropDown(ByVal Sender As Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles grid1.ComboDropDown
        ' The single shared combo is cleared on every drop-down, so items from one row never carry
        ' over to another.
        grid1.ComboBox(0).Items.Clear()
        Dim i, s As Integer
        Dim what As String
        ' A row's own choice list in the column 0 Tag takes priority over the built-in 年/月/日/季
        ' lists.
        If Not grid1.Cell(e.Row, 0).Tag = "" Then
            s = gllei.ts.ZuShu(grid1.Cell(e.Row, 0).Tag)
            grid1.ComboBox(0).Items.Clear()
            For i = 1 To s
                grid1.ComboBox(0).Items.Add(gllei.ts.QuShu(grid1.Cell(e.Row, 0).Tag, i))
            Next
        Else
            what = grid1.Cell(e.Row, 1).Text
            If what = "年" Then
                For i = 1 To 30
                    ' Str puts a leading space before positive numbers, and Trim removes it. The
                    ' loop lists the years 2011 to 2040.
                    grid1.ComboBox(0).Items.Add(Trim(Str(2010 + i)))
                Next
            Else
                If what = "月" Then
                    For i = 1 To 12
                        grid1.ComboBox(0).Items.Add(Trim(Str(i)))
                    Next
                Else
                    If what = "日" Then
                        For i = 1 To 31
                            grid1.ComboBox(0).Items.Add(Trim(Str(i)))
                        Next
                    Else
                        ' Any other name with no column 0 Tag gets an empty list.
                        If what = "季" Then
                            grid1.ComboBox(0).Items.Add("1")
                            grid1.ComboBox(0).Items.Add("2")
                            grid1.ComboBox(0).Items.Add("3")
                            grid1.ComboBox(0).Items.Add("4")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub grid1_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid1.KeyDown
        ' Modifiers must equal Control exactly, so combinations with extra modifier keys are not
        ' caught. The first selected row's value is cleared and the paste is suppressed.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            If grid1.Selection.FirstRow > 0 Then
                grid1.Cell(grid1.Selection.FirstRow, 2).Text = ""
                e.Handled = True
                MsgBox("不可以进行粘贴", MsgBoxStyle.Exclamation, "提示")


            End If

        End If
    End Sub

    Private Sub grid1_KeyUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid1.KeyUp
    End Sub

    Private Sub Grid1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid1.Load

    End Sub

    ''' <summary>
    ''' Rows for 年/月/日/季, or rows with a column 0 choice list, get a combo box. All other rows get a
    ''' button, whose click runs Grid1_ButtonClick. Row 0 is skipped because it is the header.
    ''' </summary>
    Private Sub Grid1_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles grid1.RowColChange
        If grid1.Selection.FirstRow > 0 Then
            If grid1.Cell(grid1.Selection.FirstRow, 1).Text = "年" Or _
               grid1.Cell(grid1.Selection.FirstRow, 1).Text = "月" Or _
               grid1.Cell(grid1.Selection.FirstRow, 1).Text = "日" Or _
               grid1.Cell(grid1.Selection.FirstRow, 1).Text = "季" Then

                grid1.Cell(grid1.Selection.FirstRow, 2).CellType = FlexCell.CellTypeEnum.ComboBox

            Else
                If Not grid1.Cell(e.Row, 0).Tag = "" Then
                    grid1.Cell(grid1.Selection.FirstRow, 2).CellType = FlexCell.CellTypeEnum.ComboBox
                Else
                    grid1.Cell(grid1.Selection.FirstRow, 2).CellType = FlexCell.CellTypeEnum.Button
                End If
            End If

        End If


    End Sub
End Class
