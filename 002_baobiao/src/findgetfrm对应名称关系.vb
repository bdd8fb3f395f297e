''' <summary>
''' Edits a table of lookup-to-return mappings grouped by category, kept in bzhi with columns bid
''' (category), sx (value looked up) and value (value returned). Grid1 lists the categories and
''' Grid2 shows the pairs of the category in the selected Grid1 row. Leaving a Grid1 row writes
''' Grid2 back into bzhi through XieTObzhi, replacing the rows stored under the name held in
''' bJLFenName. bQiDong gates the row events so that grid changes made by code do not trigger
''' writes, and bChongFu carries a row that failed validation so EnterRow can move the selection
''' back to it. The table can be saved to and loaded from a .gkfl text file, and gYes is set only
''' when OK ends with a successful commit.
''' </summary>
Public Class findgetfrm对应名称关系
    ''' <summary>
    ''' Working copy of the mappings, one row per pair; the constructor fills it and the edited
    ''' result is left here.
    ''' </summary>
    Public bzhi As New DataTable '设置值
    ''' <summary>
    ''' Set True only by the OK button, after the selected category was committed; Cancel leaves it
    ''' False.
    ''' </summary>
    Public gYes As Boolean = False
    Dim bxml As TextSet.XMLfast类似
    ''' <summary>
    ''' Helper object supplying the table filtering, row deletion and string-list functions used
    ''' throughout the form.
    ''' </summary>
    Dim gllei As New gl.gl(False)
    Dim bQiDong As Boolean = False '是否启动GRID1，2的选择事件
    ''' <summary>
    ''' Grid1 row that failed validation in XieTObzhi; 0 means no correction is pending.
    ''' </summary>
    Dim bChongFu As Integer = 0 '重复行
    ''' <summary>
    ''' Category name whose rows in bzhi are replaced on the next commit; it keeps the name as it
    ''' was when the row was entered, so a renamed category drops its old rows.
    ''' </summary>
    Dim bJLFenName As String = ""

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim J As New frm帮助显示
        J.Text = "对应名称关系帮助"
        J.TextBox1.Text = "该设置，可以结合 dyname(查找的原值,[分类名 不设置时默认为所有内容进行检索]) 函数公式使用，返回对应的名称。如主体名称一般有简称，而从其他表进行查找取数时，目标表的内容是简称，就要先把核算主体名称设置好对应名称，再进行查找取数。"
        J.ShowDialog()
    End Sub
    '看该按名称的保存的表没有
    Private Function getall类名() As String
        ' Builds one string from the bid values of all rows through AddTextTo串中无就增加; the Load
        ' handler counts its items with ZuShu and reads each item with QuShu. A missing or empty
        ' table gives "".
        getall类名 = ""
        If bzhi Is Nothing = False Then
            If bzhi.Rows.Count > 0 Then
                For I As Integer = 0 To bzhi.Rows.Count - 1
                    getall类名 = gllei.ts.AddTextTo串中无就增加(getall类名, bzhi.Rows(I).Item("bid").ToString)
                Next
            End If
        End If
    End Function
    Private Sub findgetfrm对应名称关系_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Grid2 column 0 gets width 0 so its row numbers are hidden, while Grid1 keeps a narrow
        ' one.
        Grid1.Column(0).Width = 15
        Grid2.Column(0).Width = 0
        Grid1.Cell(0, 1).Text = "分类名"
        Grid2.Column(1).Width = 60
        Grid2.Cell(0, 1).Text = "查找的内容"
        Grid2.Cell(0, 2).Text = "返回的值"
        Dim gg As String = getall类名()
        If gg <> "" Then
            ' The extra row is header row 0; categories fill rows 1 onward in the order of the
            ' string from getall类名.
            Grid1.Rows = gllei.ts.ZuShu(gg) + 1
            Grid1.Range(1, 1, 1, 1).SelectCells()
            For I As Integer = 1 To Grid1.Rows - 1
                Grid1.Cell(I, 1).Text = gllei.ts.QuShu(gg, I)
            Next
            ' The first category is shown and recorded as current, so the first LeaveRow commit
            ' replaces its rows.
            ShowBid(Grid1.Cell(1, 1).Text)
            bJLFenName = Grid1.Cell(1, 1).Text
        Else
            Grid1.Rows = 1
            Grid2.Rows = 1
        End If
        ' Enabled only after filling, so row events raised while the grids are set up above are
        ' ignored.
        bQiDong = True
    End Sub

    '显示所有的分类名返回对应的名
    Private Sub show分类名()
        If bzhi Is Nothing = False Then
            If bzhi.Rows.Count > 0 Then
                Dim newb As New DataTable
                ' Each returned row's value is placed in Grid1 at the row number held in its sx
                ' column.
                newb = gllei.fintWhereTab返回条件表(bzhi, "bid", "类名", 0)
                If newb.Rows.Count > 1 Then
                    Grid1.Rows = newb.Rows.Count
                    For I As Integer = 0 To bzhi.Rows.Count - 1
                        Grid1.Cell(CInt(newb.Rows(I).Item("sx").ToString), 1).Text = newb.Rows(I).Item("value").ToString
                    Next
                End If
            End If
        End If
    End Sub
    '显示关系
    Private Sub ShowBid(ByVal bid As String)
        ' Redraw is held off while the grid is rebuilt and restored at the end; setting Rows to 1
        ' and then 50 clears all cells and leaves 50 blank rows for typing.
        Grid2.AutoRedraw = False
        Grid2.Rows = 1
        Grid2.Rows = 50
        If bzhi Is Nothing = False Then
            If bzhi.Rows.Count > 0 Then
                Dim newb As New DataTable
                ' Keeps only the rows whose bid equals the given category.
                newb = gllei.fintWhereTab返回条件表(bzhi, "bid", bid, 0)
                If newb.Rows.Count > 0 Then
                    Grid2.AutoRedraw = False
                    Dim OldRows As Integer = Grid2.Rows
                    Grid2.Rows = 1
                    Grid2.Rows = OldRows
                    ' Keeps blank rows beyond the data. For example, with 60 matching pairs and 50
                    ' rows the grid grows to 110, which leaves 50 empty rows below the data.
                    If newb.Rows.Count >= Grid2.Rows Then
                        Grid2.Rows = newb.Rows.Count + 50
                    End If
                    For I As Integer = 1 To newb.Rows.Count
                        Grid2.Cell(I, 1).Text = newb.Rows(I - 1).Item("sx").ToString
                        Grid2.Cell(I, 2).Text = newb.Rows(I - 1).Item("value").ToString
                    Next
                End If
            End If
        End If
        Grid2.AutoRedraw = True
        Grid2.Refresh()
    End Sub
    Sub New(ByVal zhi设置值 As DataTable)
        InitializeComponent()
        If zhi设置值 Is Nothing = False Then
            ' DataTable.Copy gives the form its own table, so the passed table is not changed by
            ' the edits made here.
            bzhi = zhi设置值.Copy
        Else
            ' With no input, starts an empty table with the three columns bid, sx and value.
            bzhi = gllei.GetNewDateTableStrOrDouble新表("bid,sx,value", "") '生成临时表
        End If
        bzhi.AcceptChanges()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Grid2.Rows = Grid2.Rows + 50
    End Sub

    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
    End Sub

    Private Sub Grid1_CellChanging(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangingEventArgs) Handles Grid1.CellChanging
    End Sub

    Private Sub Grid1_EnterRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.EnterRowEventArgs) Handles Grid1.EnterRow
        If bQiDong = False Then Exit Sub
        ' A previous LeaveRow failed validation on row bChongFu. The selection is put back there
        ' with events off, so the user must correct that name before moving on, and the new row's
        ' pairs are not loaded.
        If bChongFu > 0 Then

            bQiDong = False
            Grid1.Range(bChongFu, 1, bChongFu, 1).SelectCells()
            bQiDong = True
            bChongFu = 0
            Exit Sub
        End If
        If e.Row > 0 Then
            ' Records the name on entry; XieTObzhi later uses it to find the rows to replace, even
            ' if the user renames the cell.
            bJLFenName = Grid1.Cell(e.Row, 1).Text
            ShowBid(Grid1.Cell(e.Row, 1).Text)
        End If
    End Sub
    '写入分类
    Private Function XieTObzhi(ByVal Grid1row As Integer) As Boolean
        ' Returns False (the default) when events are disabled or any check fails, and returns
        ' True only after bzhi is rewritten.
        If bQiDong = False Then Exit Function '如果程序的 bzhi更新中防止执行此事件
        ' Each failed check sets bChongFu so that the next EnterRow returns the selection to this
        ' row.
        If Trim(Grid1.Cell(Grid1row, 1).Text) = "" Then
            MsgBox("分类名不可以为空", MsgBoxStyle.Exclamation, "提示")
            bChongFu = Grid1row
            Exit Function
        End If
        Grid1.Cell(Grid1row, 1).Text = Trim(Grid1.Cell(Grid1row, 1).Text)
        ' Compares the trimmed name with every other Grid1 row; for example, two rows both named
        ' 对应1 block the commit.
        For I As Integer = 1 To Grid1.Rows - 1
            If Grid1.Cell(Grid1row, 1).Text = Grid1.Cell(I, 1).Text And I <> Grid1row Then
                MsgBox("分类名不可以重复", MsgBoxStyle.Information, "提示")
                bChongFu = Grid1row
                Exit Function
            End If
        Next
        If gllei.ts.Gj关键字符检测(Grid1.Cell(Grid1row, 1).Text) = True Then
            MsgBox("分类名中不应包含 /\:?*""<>|%!,' 字符", MsgBoxStyle.Information, "提示")
            bChongFu = Grid1row
            Exit Function
        End If
        If Grid1row > 0 Then
            ' Removes every row stored under the name held at entry, then rewrites the category
            ' from Grid2. Renaming 对应1 to 主体 therefore deletes the 对应1 rows and adds them again
            ' with bid 主体.
            gllei.DelFindzhiRowTab删指定值的行(bzhi, "bid", bJLFenName, True)
            Dim dr As DataRow
            For I As Integer = 1 To Grid2.Rows - 1
                ' Pairs with a blank lookup cell or a blank return cell are dropped, so clearing
                ' either cell deletes that pair.
                If Trim(Grid2.Cell(I, 1).Text) <> "" And Trim(Grid2.Cell(I, 2).Text) <> "" Then
                    dr = bzhi.NewRow
                    dr.Item("sx") = Trim(Grid2.Cell(I, 1).Text)
                    dr.Item("value") = Trim(Grid2.Cell(I, 2).Text)
                    dr.Item("bid") = Trim(Grid1.Cell(Grid1row, 1).Text)
                    bzhi.Rows.Add(dr)
                End If
            Next
        End If
        bzhi.AcceptChanges()
        bChongFu = 0
        XieTObzhi = True
    End Function

    Private Sub Grid1_LeaveRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.LeaveRowEventArgs) Handles Grid1.LeaveRow
        ' Commits the category being left; a failure is handled through bChongFu in the following
        ' EnterRow.
        XieTObzhi(e.Row)
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With a category selected, its Grid2 edits are committed first, and the form closes only
        ' if they pass the checks.
        If Grid1.Selection.FirstRow > 0 Then
            If XieTObzhi(Grid1.Selection.FirstRow) = True Then
                gYes = True
                Me.Close()
            End If
        Else
            gYes = True
            Me.Close()

        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes without setting gYes.
        Me.Close()
    End Sub
    '增加分类
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Appends a row, selects it and gives it the first free default name, which then becomes
        ' the current category name.
        Grid1.Rows = Grid1.Rows + 1
        Grid1.Range(Grid1.Rows - 1, 1, Grid1.Rows - 1, 1).SelectCells()
        Grid1.Cell(Grid1.Rows - 1, 1).Text = GetName自动名称(1)
        If Grid1.Selection.FirstRow = Grid1.Rows - 1 Then
            bJLFenName = Grid1.Cell(Grid1.Rows - 1, 1).Text
        End If
    End Sub
    '删除分类
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Deletes the current category's rows from bzhi first. The grid row is then removed with
        ' events off, so LeaveRow does not write the deleted category back.
        gllei.DelFindzhiRowTab删指定值的行(bzhi, "bid", bJLFenName, True)
        bQiDong = False
        Grid1.Row(Grid1.Selection.FirstRow).Delete()
        bQiDong = True
        ' Shows whichever row the grid selects after the deletion, or clears Grid2 when only the
        ' header remains.
        If Grid1.Selection.FirstRow > 0 Then
            bJLFenName = Grid1.Cell(Grid1.Selection.FirstRow, 1).Text
            ShowBid(Grid1.Cell(Grid1.Selection.FirstRow, 1).Text)
        Else
            Grid2.Rows = 1
        End If
    End Sub
    Private Function GetName自动名称(ByVal 检索号 As Integer) As String
        ' Returns "对应n" with the smallest n from 检索号 upward that is not already in Grid1, trying
        ' the next number by recursion. With 对应1 and 对应2 present, a call with 1 recurses to 2,
        ' then to 3, and returns 对应3.
        If Grid1.Rows = 1 Then
            GetName自动名称 = "对应1"
        ElseIf Grid1.Rows > 1 Then
            Dim aa As Boolean = False
            For I As Integer = 1 To Grid1.Rows - 1
                If Grid1.Cell(I, 1).Text = "对应" + Trim(检索号.ToString) Then
                    aa = True
                    Exit For
                End If
            Next
            If aa = False Then
                GetName自动名称 = "对应" + Trim(检索号.ToString)
            Else
                GetName自动名称 = GetName自动名称(检索号 + 1)
            End If
        Else
        End If
    End Function
    '导出分类
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Grid1.Selection.FirstRow = 0 Then
            MsgBox("没有要保存的内容", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' The selected category is committed first so the file holds the current edits; a failed
        ' check cancels the export.
        If XieTObzhi(Grid1.Selection.FirstRow) = False Then
            Exit Sub
        End If
        If bzhi Is Nothing = True Then
            MsgBox("没有要保存的内容", MsgBoxStyle.Information, "提示")
        Else
            If bzhi.Rows.Count = 0 Then
                MsgBox("没有要保存的内容", MsgBoxStyle.Information, "提示")
            Else
                Dim M As New SaveFileDialog
                M.Title = "保存分类"
                M.DefaultExt = "*.gkfl"
                M.Filter = "分类文件|*.gkfl"
                If M.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Turns the whole table into one text using the same delimiter set the import
                    ' uses, so a saved file can be read back.
                    Dim bxml As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
                    Dim ll As String = bxml.TabtoText(bzhi)
                    ' The file is created when Dir finds nothing under that name; the writer then
                    ' opens it with append False, which replaces any old content.
                    If Dir(M.FileName, FileAttribute.Directory) = "" Then
                        Dim H As System.IO.FileStream
                        H = System.IO.File.Create(M.FileName)
                        H.Close()
                        H.Dispose()
                    End If
                    Dim mywriter As New System.IO.StreamWriter(M.FileName, False)
                    Try
                        mywriter.WriteLine(ll) '写入一行
                    Finally
                        mywriter.Close()
                        mywriter.Dispose()
                    End Try
                End If
            End If
        End If
    End Sub
    '导入文件
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim M As New OpenFileDialog
        If M.ShowDialog = Windows.Forms.DialogResult.OK Then
            If M.FileName = "" Then
            Else
                If Dir(M.FileName, FileAttribute.Directory) = "" Then
                    MsgBox("无指定文件", MsgBoxStyle.Information, "提示")
                    Exit Sub
                Else
                    Dim ll As String = ""
                    ' All lines are joined without separators, which matches the single line the
                    ' export writes.
                    Dim mywriter As New System.IO.StreamReader(M.FileName)
                    Dim s As String = ""
                    Do
                        s = mywriter.ReadLine '读取一行
                        If s Is Nothing = False Then
                            ll = ll & s
                        End If
                    Loop Until s Is Nothing
                    mywriter.Close()
                    mywriter.Dispose()
                    If ll = "" Then
                        MsgBox("打开的文件没有内容", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    Else
                        Dim bxml As New TextSet.XMLfast类似(ll, "|<|>|#|;", "|#>>")
                        ' Resets the state and turns events off so that clearing the grids does
                        ' not commit into the old table. The Load handler then rebuilds both grids
                        ' from the imported table and turns events back on. Unsaved Grid2 edits
                        ' are dropped, because no commit runs first.
                        bChongFu = 0
                        bJLFenName = ""
                        bQiDong = False
                        Grid1.Rows = 1
                        Grid2.Rows = 1
                        ' GetTab三列 parses the text into a new table, which replaces bzhi entirely.
                        bzhi = bxml.GetTab三列("")
                        bzhi.AcceptChanges()
                        findgetfrm对应名称关系_Load(sender, e)
                    End If
                End If
            End If
        End If

    End Sub
End Class
