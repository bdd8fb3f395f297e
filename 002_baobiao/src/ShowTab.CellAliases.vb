' Manages per-cell aliases for the report grid Grid1, kept in the parallel grid Grid记录别名, which
' must have the same row and column counts so that cell (i, j) in one matches cell (i, j) in the
' other. Aliases are checked and stored when Enter is pressed in TextBox2, turned into text and
' back through GetAndSet别名togrid, coloured on request, and written to the report data table by
' 别名整理. Other menu handlers look for circular formulas in bb.bGStab, put a cross-table formula
' into a cell's Tag, and swap a row with its neighbour in Grid1, in the alias grid and in the
' database together. Most handlers act on Grid1.Selection and skip row 0 and column 0, which are
' headers. Selection changes show a running sum and count in TextBox3.
Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub 数据透视ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数据透视ToolStripMenuItem.Click
        Exit Sub

    End Sub

    Private Sub 共享ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 共享ToolStripMenuItem.Click
        ' The sharing dialog opens only if the current template row passes the modify-format
        ' permission check, and it receives that template's bid.
        If bxmoban.qx可以修改本模板格式(bJLMoBanRow) Then

            Dim frm As New frm权限共享
            frm.MobanID = bJLMoBanRow("bid").ToString
            frm.ShowDialog()
        Else
            MsgBox("你无没权力进行本操作", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

    End Sub

    Private Sub 审核ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 审核ToolStripMenuItem.Click


    End Sub

    Private Sub 设置ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置ToolStripMenuItem2.Click

    End Sub

    Private Sub 公式表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式表ToolStripMenuItem.Click
        Dim abc As New frmgrid查看
        ' Loads bb.bGStab into the viewer's own grid before the viewer is shown modally.
        bgset.DataToGrid(bb.bGStab, "", abc.Grid1, 1, True, True)
        abc.ShowDialog()
    End Sub
    Private Sub 关联表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关联表ToolStripMenuItem.Click
        Dim abc As New frmgrid查看
        bgset.DataToGrid(bb.bGLtab, "", abc.Grid1, 1, True, True)
        abc.ShowDialog()
    End Sub

    Private Sub 查找死循环ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 查找死循环ToolStripMenuItem.Click
        If bb.bGStab.Rows.Count > 0 Then
            ' bxg stays True through the whole scan and any recalculation, and is set back to
            ' False only at the end.
            Me.bxg = True
            Dim bg1 As Boolean = False
            For ii = 0 To bb.bGStab.Rows.Count - 1
                ' The cell name is passed both as the starting cell and as the current cell,
                ' together with that row's formula text. Every row reported as a loop gets "#死循环"
                ' written into its grid cell.
                If bb.JianCi死循环(bb.bGStab.Rows(ii).Item("cell").ToString, bb.bGStab.Rows(ii).Item("gs").ToString, bb.bGStab.Rows(ii).Item("cell").ToString, "") = True Then
                    bb.SetGridCell(Grid1, bb.bGStab.Rows(ii).Item("cell").ToString) = "#死循环"
                    bg1 = True
                End If
            Next ii

            ' The grid is recalculated only when at least one loop was marked, so a clean scan
            ' changes nothing.
            If bg1 = True Then
                bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
            End If


            Me.bxg = False

        End If
    End Sub


    Private Sub 表间取数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表间取数ToolStripMenuItem.Click
        ' Needs a data cell (row and column above 0), and both that cell and the whole grid must
        ' be unlocked.
        If Grid1.Selection.FirstRow > 0 And Grid1.Selection.FirstCol > 0 Then
            If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Locked = False And Grid1.Locked = False Then
                Dim b As New GongShi公式向导
                ' An existing formula in the cell's Tag fills in the wizard, so the user edits it
                ' instead of starting over.
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then
                    b.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
                End If
                b.gbjlTiaoJian = bJLTiaoJian
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then
                    b.RichTextBox1.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
                End If
                b.g表间取数 = True
                b.ShowDialog()

                ' If the wizard is cancelled, the cell is left exactly as it was.
                If b.g确定 = False Then Exit Sub

                Dim hang As Integer = Grid1.Selection.FirstRow
                Dim lei1 As Integer = Grid1.Selection.FirstCol
                If b.byes <> "" Then
                    ' Makes the stored formula always start with "=", so "A1+B2" becomes "=A1+B2"
                    ' and "=A1+B2" is kept as it is.
                    If Mid(b.byes, 1, 1) = "=" Then
                        Grid1.Cell(hang, lei1).Tag = b.byes
                    Else
                        Grid1.Cell(hang, lei1).Tag = "=" + b.byes

                    End If
                    ' The cell shows the formula text, and TextBox1 then shows the same content
                    ' for the selected cell.
                    Grid1.Cell(hang, lei1).Text = Grid1.Cell(hang, lei1).Tag

                    If Grid1.Cell(hang, lei1).Tag <> "" Then
                        TextBox1.Text = Grid1.Cell(hang, lei1).Tag
                    Else
                        TextBox1.Text = Grid1.Cell(hang, lei1).Text
                    End If
                Else
                    ' An empty wizard result clears both the formula and the displayed text.
                    Grid1.Cell(hang, lei1).Text = ""
                    Grid1.Cell(hang, lei1).Tag = ""
                End If

            End If

        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Only the Enter key commits an alias. Every failed check below clears the input box and
        ' keeps the old alias.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If TextBox2.ReadOnly = True Then Exit Sub
            ' Entering a blank alias removes the alias from the selected cell.
            If Trim(TextBox2.Text) = "" Then
                Grid记录别名.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = ""
                Exit Sub
            End If
            TextBox2.Text = Trim(TextBox2.Text)

            ' A grid made of only a header row or column has no data cell that could hold an
            ' alias.
            If Grid1.Rows = 1 Or Grid1.Cols = 1 Then Exit Sub
            ' The alias grid has to mirror Grid1 cell for cell. If the sizes differ, no alias is
            ' written, because it could land on the wrong cell.
            If Grid1.Rows <> Grid记录别名.Rows Or Grid1.Cols <> Grid记录别名.Cols Then
                MsgBox("内容出错，请及时联系管理员！", MsgBoxStyle.Exclamation, "提示")
                TextBox2.Text = ""
                Exit Sub
            End If

            ' Rejects names that contain any of the reserved characters listed in the message.
            If gllei.ts.Gj关键字符检测(TextBox2.Text) = True Then
                MsgBox("别名不可以存在：/\:?*""<>|%!,'内容", MsgBoxStyle.Information, "提示")
                TextBox2.Text = ""
                Exit Sub
            End If

            ' Rejects names that the cell-name check says look like a cell reference.
            If bb.jiance单元格名称检测(TextBox2.Text) = True Then
                MsgBox("不能应用单元格格式", MsgBoxStyle.Information, "提示")
                TextBox2.Text = ""
                Exit Sub
            End If


            ' Names are compared in lower case, so "Total" clashes with "total" in any other cell.
            Dim abc As String = Trim(TextBox2.Text).ToLower
            Dim ii, jj As Integer

            For ii = 1 To Grid1.Rows - 1
                For jj = 1 To Grid1.Cols - 1
                    ' The selected cell is skipped, so giving a cell the alias it already has is
                    ' not counted as a clash.
                    If ii = Grid1.Selection.FirstRow And jj = Grid1.Selection.FirstCol Then
                    ElseIf abc = Grid记录别名.Cell(ii, jj).Text.ToLower Then
                        MsgBox("指定的名称已存在，不可以重名!", MsgBoxStyle.Information, "提示")
                        TextBox2.Text = ""
                        Exit Sub
                    End If
                Next jj
            Next ii


            ' The alias is stored trimmed but with its original case, and only the lower-case
            ' comparison above enforces uniqueness.
            Grid记录别名.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Text = Trim(TextBox2.Text)

        End If


    End Sub

    ''' <summary>
    ''' Get joins every non-empty alias as "单元格别名|#&gt;&gt;alias|#&gt;&gt;row|col", with records
    ''' separated by "|&lt;|&gt;|#|;". For example, alias 收入 at row 2, column 3 becomes
    ''' "单元格别名|#&gt;&gt;收入|#&gt;&gt;2|3". It returns an empty string when there are no aliases or no
    ''' data cells. Set reads that same format back.
    ''' </summary>
    Private Property GetAndSet别名togrid() As String

        Get
            Dim s As String = ""
            If Grid1.Rows > 1 And Grid1.Cols > 1 Then

                For i As Integer = 1 To Grid1.Rows - 1
                    For j As Integer = 1 To Grid1.Cols - 1
                        If Grid记录别名.Cell(i, j).Text <> "" Then
                            If s = "" Then
                                s = "单元格别名|#>>" & Grid记录别名.Cell(i, j).Text & "|#>>" & Trim(i.ToString) & "|" & Trim(j.ToString)
                            Else
                                s = s & "|<|>|#|;" & "单元格别名|#>>" & Grid记录别名.Cell(i, j).Text & "|#>>" & Trim(i.ToString) & "|" & Trim(j.ToString)
                            End If
                        End If
                    Next j
                Next i
            End If

            Return s
        End Get
        Set(ByVal value As String)

            ' Uses the same record and field separators as Get, so text produced by Get parses
            ' into one three-column row per alias.
            Dim cc As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            cc.GText = value
            Dim dt As New DataTable
            dt = cc.GetTab三列("")


            ' Clears every alias cell first, so any cell missing from the incoming text ends up
            ' with no alias.
            For i As Integer = 1 To Grid1.Rows - 1
                For j As Integer = 1 To Grid1.Cols - 1
                    Grid记录别名.Cell(i, j).Text = ""
                Next j
            Next i

            If dt.Rows.Count > 0 Then
                For ii As Integer = 0 To dt.Rows.Count - 1
                    ' Only records tagged 单元格别名 are applied. In each one, "sx" holds the alias and
                    ' "value" holds the "row|col" part.
                    If dt.Rows(ii).Item("bid").ToString = "单元格别名" Then
                        Dim ph, pl As Integer
                        ' Row and column are taken from before and after the bar. Val returns 0
                        ' for text that is not a number.
                        ph = Val(gllei.ts.GetGangText树杠(dt.Rows(ii).Item("value").ToString, TextSet.TextSet.Gang树杠前后.树杠前))
                        pl = Val(gllei.ts.GetGangText树杠(dt.Rows(ii).Item("value").ToString, TextSet.TextSet.Gang树杠前后.树杠后))
                        ' Positions of 0 or less, or past the current grid size, are skipped, so
                        ' aliases saved for a larger grid are dropped without error.
                        If ph > 0 And pl > 0 And ph < Grid记录别名.Rows And pl < Grid记录别名.Cols Then
                            Grid记录别名.Cell(ph, pl).Text = dt.Rows(ii).Item("sx").ToString
                        End If
                    End If
                Next ii
            End If
        End Set
    End Property


    Private Sub 标可改ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标可改ToolStripMenuItem.Click
        标记可修改的单元格ToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub 标公式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标公式ToolStripMenuItem.Click
        公式标记颜色ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 标记ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标记ToolStripMenuItem.Click
        Dim biao1 As New System.Windows.Forms.ColorDialog
        Dim bs1 As Boolean
        Dim zh1 As Color = Nothing
        ' Cancelling the colour dialog leaves the grid unchanged. The dialog is disposed before
        ' any colouring starts.
        If biao1.ShowDialog = Windows.Forms.DialogResult.OK Then
            zh1 = biao1.Color
            bs1 = True
        End If
        biao1.Dispose()
        If bs1 = False Then Exit Sub
        ' Redraw is turned off during the loop, and the grid is refreshed once afterwards, so it
        ' repaints only once.
        Grid1.AutoRedraw = False
        For ii As Integer = 1 To Grid1.Rows - 1
            For jj As Integer = 1 To Grid1.Cols - 1
                ' Only cells that have an alias are recoloured. All other cells keep their current
                ' background.
                If Grid记录别名.Cell(ii, jj).Text <> "" Then
                    Grid1.Cell(ii, jj).BackColor = zh1
                End If
            Next jj
        Next ii
        Grid1.Refresh()
        Grid1.AutoRedraw = True

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub 别名整理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 别名整理ToolStripMenuItem.Click

        ' A grid with only one row or column has no data cells, so there is nothing to tidy.
        If Grid1.Rows = 1 Or Grid1.Cols = 1 Then
            Label1.Text = "行列数量不足,不能整理"
            Exit Sub
        Else
            If MsgBox("整理前，将先会对模板进行保存，是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' The data table name comes from gbtabNamebid, and the template is saved before any
        ' database update.
        Dim baobiaoname As String = GetBaoBiaoShuJuName(Me.gbtabNamebid)
        保存为格式ToolStripMenuItem_Click(sender, e)

        ' Clears bieMing on every row of this template first, so aliases removed from the grid do
        ' not stay behind in the table.
        gllei.UpDatadata("update  " & baobiaoname & "  set bieMing = " & "null" & " where baobiaoBid='" & bJLMoBanRow("bid").ToString & "'")
        Dim bjlMoBanBid As String = bJLMoBanRow("bid").ToString

        Dim cnt1 As Integer = 0
        For ii As Integer = 1 To Grid1.Rows - 1
            For jj As Integer = 1 To Grid1.Cols - 1
                If Grid记录别名.Cell(ii, jj).Text <> "" Then
                    cnt1 = cnt1 + 1
                    ' Writes one update per aliased cell, matched by row, column and template bid.
                    ' Single quotes are doubled inside the literal, so O'Neil is written as
                    ' 'O''Neil'.
                    gllei.UpDatadata("update " & baobiaoname & " set bieMing = " & "'" & Replace(Grid记录别名.Cell(ii, jj).Text, "'", "''") & "'" & " where row=" & ii.ToString & " and col=" & jj & " and baobiaoBid='" & bjlMoBanBid & "'")
                End If
            Next jj
        Next ii
        ' cnt1 counts the aliased cells that were sent, not the database rows actually changed.
        If cnt1 > 0 Then
            Label1.Text = "完成" & cnt1.ToString & " 个别名数据库中的修改"
        Else
            Label1.Text = "完成，没有设置新的别名"
        End If

    End Sub


    Private Sub Grid1_SelChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.SelChangeEventArgs) Handles Grid1.SelChange


        ' The old highlight is removed before the new selection is summed.
        bys取消标亮()

        Dim row1, row2, col1, col2 As Integer
        row1 = e.FirstRow
        row2 = e.LastRow
        col1 = e.FirstCol
        col2 = e.LastCol
        ' A selection dragged upward or leftward has its first index larger than its last, so the
        ' bounds are swapped. For example, FirstRow 5 and LastRow 2 make the loop run over rows 2
        ' to 5.
        If row1 > row2 Then
            Dim t As Integer
            t = row2
            row2 = row1
            row1 = t
        End If
        If col1 > col2 Then
            Dim t As Integer
            t = col2
            col2 = col1
            col1 = t
        End If

        Try

            Dim sumcount As Integer
            Dim sumv As Decimal
            For ii As Integer = row1 To row2
                For jj As Integer = col1 To col2
                    ' Every non-empty cell is counted, even if it holds text. Val gives 0 for such
                    ' text, so it adds nothing to the sum.
                    If Grid1.Cell(ii, jj).Text <> "" Then
                        sumcount = sumcount + 1
                        ' Percent signs and thousands separators are removed first, so "1,234.5%"
                        ' adds 1234.5.
                        sumv += Val(Grid1.Cell(ii, jj).Text.Replace("%", "").Replace(",", ""))
                    End If

                Next jj
            Next ii

            TextBox3.Text = "求和: " & sumv
            TextBox3.Text = TextBox3.Text & "    计数: " & sumcount

        Catch ex As Exception
            ' Any error during summing, such as a Decimal overflow, replaces the total with this
            ' message.
            TextBox3.Text = " 数字太大或无效，即时出错"


        End Try


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Works only outside browse mode, and only for an unlocked data cell, before handing off
        ' to ToolStripButton5_Click.
        If bMoShi模式为浏览 = False Then
            If Grid1.Selection.FirstCol > 0 And Grid1.Selection.FirstRow > 0 Then
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Locked = False Then
                    ToolStripButton5_Click(sender, e)
                End If

            End If


        End If


    End Sub

    Private Sub 水平ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 水平ToolStripMenuItem.Click
        ' The orientation applies to the whole selected rectangle, not just its first cell.
        Grid1.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).Orientation = FlexCell.TextOrientationEnum.Rotate0
    End Sub

    Private Sub 竖排ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 竖排ToolStripMenuItem.Click
        Grid1.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.LastRow, Grid1.Selection.LastCol).Orientation = FlexCell.TextOrientationEnum.Rotate90
    End Sub

    Private Sub ToolStripButton8_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.ButtonClick
        Try
            ' Any error from merging or aligning is shown to the user, and the grid is left as the
            ' failed call left it.
            Grid1.Selection.Merge()
            Grid1.Selection.Alignment = FlexCell.AlignmentEnum.General + FlexCell.AlignmentEnum.VCenter
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub 取消合并ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消合并ToolStripMenuItem1.Click
        取消合并ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 行上移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 行上移ToolStripMenuItem.Click
        If Grid1.Selection.FirstRow > 0 Then
            ' The first data row has no row above it to swap with.
            If Grid1.Selection.FirstRow = 1 Then Exit Sub

            ' The swap runs only while the menu item's text differs from "格式修改模式".
            If Me.格式修改模式ToolStripMenuItem1.Text <> "格式修改模式" Then

                Dim biaoming1 As String = GetBaoBiaoShuJuName(gbtabNamebid)
                Dim hang, lie1 As Integer
                hang = Grid1.Selection.FirstRow
                lie1 = Grid1.Selection.FirstCol

                Dim tb2 As New DataTable
                ' Saves the text and Tag of the selected row and the row above it before any
                ' write, so row rr-1 of tb2 holds column rr of both rows.
                tb2 = gllei.GetNewDateTableStrOrDouble新表("本text,本tag,换text,换tag", "")
                For rr As Integer = 1 To Grid1.Cols - 1
                    Dim zz As DataRow = tb2.NewRow
                    zz("本text") = Grid1.Cell(hang, rr).Text
                    zz("本tag") = Grid1.Cell(hang, rr).Tag
                    zz("换text") = Grid1.Cell(hang - 1, rr).Text
                    zz("换tag") = Grid1.Cell(hang - 1, rr).Tag
                    tb2.Rows.Add(zz)
                Next rr

                ' Swaps the two rows cell by cell, formulas included, from the saved snapshot.
                For rr As Integer = 1 To Grid1.Cols - 1
                    Grid1.Cell(Grid1.Selection.FirstRow, rr).Text = tb2.Rows(rr - 1).Item("换text")
                    Grid1.Cell(Grid1.Selection.FirstRow, rr).Tag = tb2.Rows(rr - 1).Item("换tag")
                    Grid1.Cell(Grid1.Selection.FirstRow - 1, rr).Text = tb2.Rows(rr - 1).Item("本text")
                    Grid1.Cell(Grid1.Selection.FirstRow - 1, rr).Tag = tb2.Rows(rr - 1).Item("本tag")
                Next rr

                ' Swaps the rows in the database in three steps, using 100000 as a parking row
                ' number so the two rows' records never share a number. For example, with hang 5,
                ' row 5 becomes 100000, row 4 becomes 5, and 100000 becomes 4. This relies on no
                ' real row using 100000.
                gllei.UpDatadata("update  " & biaoming1 & "  set row= 100000  where baobiaoBid='" & gbtabNamebid & "'   and row =" & Str(hang))
                gllei.UpDatadata("update  " & biaoming1 & "  set row= row+1  where baobiaoBid='" & gbtabNamebid & "' and  row =" & Str(hang - 1))
                gllei.UpDatadata("update  " & biaoming1 & "  set row=  " & Str(hang - 1) & " where baobiaoBid='" & gbtabNamebid & "'  and row =100000")
                ' Recalculation runs after the swap so that formulas use the new cell positions,
                ' and only then is the template saved.
                bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
                保存为格式ToolStripMenuItem_Click(sender, e)
                bxg = False
                tz通知()

                ' The alias rows are swapped as well, so each alias stays with the cell it named.
                ' The arrays hold Cols+1 entries, of which indexes 1 to Cols-1 are used.
                If Grid1.Cols > 1 Then
                    Dim biebz() As String = New String((Grid1.Cols)) {}
                    Dim bieba As String() = New String(Grid1.Cols) {}

                    For rr As Integer = 1 To Grid1.Cols - 1
                        biebz(rr) = Grid记录别名.Cell(Grid1.Selection.FirstRow, rr).Text
                        bieba(rr) = Grid记录别名.Cell(Grid1.Selection.FirstRow - 1, rr).Text
                    Next rr

                    For rr As Integer = 1 To Grid1.Cols - 1
                        Grid记录别名.Cell(Grid1.Selection.FirstRow, rr).Text = bieba(rr)
                        Grid记录别名.Cell(Grid1.Selection.FirstRow - 1, rr).Text = biebz(rr)
                    Next rr
                End If
                ' bJLWeiR moves by one in the same direction as the row, and TextShow refreshes
                ' the display afterwards.
                bJLWeiR = bJLWeiR - 1
                TextShow()

            End If

        End If

    End Sub

    Private Sub 行下移ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 行下移ToolStripMenuItem.Click
        If Grid1.Selection.FirstRow > 0 Then


            ' The last data row has no row below it to swap with.
            If Grid1.Selection.FirstRow = Grid1.Rows - 1 Then Exit Sub
            If Me.格式修改模式ToolStripMenuItem1.Text <> "格式修改模式" Then

                Dim biaoming1 As String = GetBaoBiaoShuJuName(gbtabNamebid)
                Dim hang1, hang2, lie1, lie2 As Integer
                hang1 = Grid1.Selection.FirstRow
                hang2 = Grid1.Selection.LastRow
                lie1 = Grid1.Selection.FirstCol
                lie2 = Grid1.Selection.LastCol

                Dim tb2 As New DataTable
                tb2 = gllei.GetNewDateTableStrOrDouble新表("本text,本tag,换text,换tag", "")
                ' Same snapshot as the move-up handler, but pairing the selected row with the row
                ' below it.
                For rr As Integer = 1 To Grid1.Cols - 1
                    Dim zz As DataRow = tb2.NewRow
                    zz("本text") = Grid1.Cell(hang1, rr).Text
                    zz("本tag") = Grid1.Cell(hang1, rr).Tag
                    zz("换text") = Grid1.Cell(hang1 + 1, rr).Text
                    zz("换tag") = Grid1.Cell(hang1 + 1, rr).Tag
                    tb2.Rows.Add(zz)
                Next rr

                For rr As Integer = 1 To Grid1.Cols - 1
                    Grid1.Cell(Grid1.Selection.FirstRow, rr).Text = tb2.Rows(rr - 1).Item("换text")
                    Grid1.Cell(Grid1.Selection.FirstRow, rr).Tag = tb2.Rows(rr - 1).Item("换tag")
                    Grid1.Cell(Grid1.Selection.FirstRow + 1, rr).Text = tb2.Rows(rr - 1).Item("本text")
                    Grid1.Cell(Grid1.Selection.FirstRow + 1, rr).Tag = tb2.Rows(rr - 1).Item("本tag")
                Next rr

                ' Same parking swap in the other direction. For example, with hang1 3, row 3
                ' becomes 100000, row 4 becomes 3, and 100000 becomes 4.
                gllei.UpDatadata("update  " & biaoming1 & "  set row= 100000  where baobiaoBid='" & gbtabNamebid & "'   and row =" & Str(hang1))
                gllei.UpDatadata("update  " & biaoming1 & "  set row= row-1  where baobiaoBid='" & gbtabNamebid & "' and  row =" & Str(hang1 + 1))
                gllei.UpDatadata("update  " & biaoming1 & "  set row=  " & Str(hang1 + 1) & " where baobiaoBid='" & gbtabNamebid & "'  and row =100000")
                bb.sj计算表格(Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)

                保存为格式ToolStripMenuItem_Click(sender, e)
                bxg = False
                tz通知()

                ' The aliases of the two rows are swapped so they follow their cells down.
                If Grid1.Cols > 1 Then
                    Dim biebz() As String = New String((Grid1.Cols)) {}
                    Dim bieba As String() = New String(Grid1.Cols) {}

                    For rr As Integer = 1 To Grid1.Cols - 1
                        biebz(rr) = Grid记录别名.Cell(Grid1.Selection.FirstRow, rr).Text
                        bieba(rr) = Grid记录别名.Cell(Grid1.Selection.FirstRow + 1, rr).Text
                    Next rr

                    For rr As Integer = 1 To Grid1.Cols - 1
                        Grid记录别名.Cell(Grid1.Selection.FirstRow, rr).Text = bieba(rr)
                        Grid记录别名.Cell(Grid1.Selection.FirstRow + 1, rr).Text = biebz(rr)
                    Next rr
                End If
                ' bJLWeiR moves forward by one to match the row that moved down.
                bJLWeiR = bJLWeiR + 1
                TextShow()

            End If

        End If
    End Sub
End Class
