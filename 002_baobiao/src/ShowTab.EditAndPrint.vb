' Menu and label handlers for the report grid form: input masks, decimal places, alignment,
' export, printing, merging, clearing, resizing the grid, copy and paste, marking the report
' complete or incomplete, recalculation, and colouring editable cells. Copy and paste share state:
' copying fills G_FuZhiTab with each selected cell's Tag (or Text), stores the copy origin in
' G_FuZhiR/G_FuZhic, and saves the clipboard text in G_FuzhiBanNeiRong. Paste compares that saved
' text with the current clipboard to choose between its own table paste and the grid's plain
' paste. The complete/incomplete handlers write the new status to two stores, then lock or unlock
' the grid and reload bZiBiaoRow.
Imports baobiao.TianChong
Imports SetGrid
Imports System.Drawing.Printing
Imports JiBenXinXi
Imports KongJian

Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status line for long operations; the clear and paste handlers set it to a progress message
    ''' and then back to "就绪".
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows the warning set after recalculation when some tables are not yet marked complete;
    ''' double-clicking it opens the detail list.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Does nothing unless the last recalculation left a non-empty list in bb.zhuangtai记录状态没完成表.
    ''' That list is passed to GetziBiaoName批量, and the rows it returns are shown read-only in a
    ''' modal grid whose first column is hidden.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        If bb.zhuangtai记录状态没完成表 <> "" Then
            Dim btab状态的表都 As New DataTable
            btab状态的表都 = Me.GetziBiaoName批量(bb.zhuangtai记录状态没完成表)
            If Not btab状态的表都 Is Nothing Then
                Dim bfrmgrid显示表 As New frmgrid查看
                bfrmgrid显示表.Text = "状态未完成表信息"
                ' One row more than the data because row 0 is the heading row; data starts at row
                ' 1, as in every loop in this form.
                bfrmgrid显示表.Grid1.Rows = btab状态的表都.Rows.Count + 1
                bfrmgrid显示表.Grid1.Cols = 4
                bfrmgrid显示表.Grid1.Column(0).Visible = False
                bfrmgrid显示表.Grid1.Locked = True
                bgset.DataToGrid(btab状态的表都, "", bfrmgrid显示表.Grid1, 1, False, True)
                bgset.AutoFit自动调整列宽(bfrmgrid显示表.Grid1)
                bfrmgrid显示表.ShowDialog()

            End If
        End If

    End Sub

    Private Sub NoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoneToolStripMenuItem.Click
        ' The mask handlers act only on the current selection and change how its cells accept
        ' typed input.
        Me.Grid1.Selection.Mask = FlexCell.MaskEnum.None
    End Sub

    Private Sub Letter字母与数字ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Letter字母与数字ToolStripMenuItem.Click
        Me.Grid1.Selection.Mask = FlexCell.MaskEnum.Letter
    End Sub

    Private Sub Digital只数字ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Digital只数字ToolStripMenuItem.Click
        Me.Grid1.Selection.Mask = FlexCell.MaskEnum.Digital
    End Sub

    Private Sub Numeric数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Numeric数ToolStripMenuItem.Click
        Me.Grid1.Selection.Mask = FlexCell.MaskEnum.Numeric
    End Sub

    Private Sub 设置ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' 设置列格式为1位小数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Column 0 is the heading column, so nothing happens while the selection starts there.
        ' Dragging right to left gives FirstCol > LastCol; for example FirstCol 5 and LastCol 2
        ' are swapped, so the loop sets columns 2 to 5. The row variables are never used, and
        ' DecimalLength is set for the whole column, not just the selected cells.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' 设置列格式为2位小数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Same column ordering as the one-decimal handler, with two decimal places.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 2
            Next
        End If
    End Sub

    ''' <summary>
    ''' 设置列的格式为3位小数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' Same column ordering as the one-decimal handler, with three decimal places.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 3
            Next
        End If
    End Sub

    ''' <summary>
    ''' 设置列的格式为4位小数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Same column ordering as the one-decimal handler, with four decimal places.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 4
            Next
        End If
    End Sub


    ''' <summary>
    ''' 设置列的格式为5位小数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' Same column ordering as the one-decimal handler, with five decimal places.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 5
            Next
        End If
    End Sub

    ''' <summary>
    ''' 设置列的格式为0位小数：整数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ' Same column ordering as the one-decimal handler; zero decimals makes the columns show
        ' whole numbers.
        If Me.Grid1.Selection.FirstCol > 0 Then
            Dim iFirstRow As Integer, iFirstCol As Integer
            Dim iLastRow As Integer, iLastCol As Integer
            If Me.Grid1.Selection.FirstCol > Me.Grid1.Selection.LastCol Then
                iLastCol = Me.Grid1.Selection.FirstCol
                iFirstCol = Me.Grid1.Selection.LastCol
            Else
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
            End If
            For m As Integer = iFirstCol To iLastCol
                Me.Grid1.Column(m).DecimalLength = 0
            Next
        End If
    End Sub

    Private Sub 右ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 右ToolStripMenuItem.Click
        ' The alignment handlers change only the selected cells and leave column formats alone.
        Me.Grid1.Selection.Alignment = FlexCell.AlignmentEnum.RightCenter
    End Sub

    Private Sub 靠左ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 靠左ToolStripMenuItem.Click
        Me.Grid1.Selection.Alignment = FlexCell.AlignmentEnum.LeftCenter
    End Sub


    Private Sub 居中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 居中ToolStripMenuItem.Click
        Me.Grid1.Selection.Alignment = FlexCell.AlignmentEnum.CenterCenter
    End Sub

    Private Sub 输出到ExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 输出到ExcelToolStripMenuItem.Click
        ' Each export passes an empty path, and the success message appears only when the export
        ' returns True; a False result shows nothing.
        If Me.Grid1.ExportToExcel("", False, False) Then
            MsgBox("输出成功。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub 输出到htmlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 输出到htmlToolStripMenuItem.Click
        If Me.Grid1.ExportToHTML("") Then
            MsgBox("输出成功。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub 输出到PDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 输出到PDFToolStripMenuItem.Click
        ' The document name is set before the PDF export so that the exported file carries it.
        Me.Grid1.PageSetup.DocumentName = "Sample Document"
        If Me.Grid1.ExportToPDF("") Then
            MsgBox("输出成功。", MsgBoxStyle.Exclamation)
        End If
    End Sub

#Region "打印操作"
    ''' <summary>
    ''' 页面设置
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 页面设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 页面设置ToolStripMenuItem.Click
        Try
            ' Page setup changes the template layout, so the dialog opens only when the permission
            ' check on bJLMoBanRow passes; any exception is shown as a critical message rather
            ' than thrown.
            If bxmoban.qx可以修改本模板格式(Me.bJLMoBanRow) Then
                Me.Grid1.ShowPageSetupDialog()
            Else
                MsgBox("你没有权对该表的模板进行修改", MsgBoxStyle.Information, "提示")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' 打印预览
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 打印预览ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印预览ToolStripMenuItem.Click
        Try
            ' Errors from preview or printing are reported in a message box, and the form stays
            ' open.
            Me.Grid1.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' 打印
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 打印ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印ToolStripMenuItem.Click
        Try
            Me.Grid1.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' 退出
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click

        Me.Close()

    End Sub
#End Region

    Private Sub 合并单元格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 合并单元格ToolStripMenuItem.Click
        Try
            ' Merged cells are centred straight away. Selections the grid cannot merge throw, and
            ' the catch shows the error.
            Me.Grid1.Selection.Merge()
            Me.Grid1.Selection.Alignment = FlexCell.AlignmentEnum.CenterCenter
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub 取消合并ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消合并ToolStripMenuItem.Click
        Try
            Me.Grid1.Selection.MergeCells = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the contents of the unlocked cells in the selection. Nothing happens while the whole
    ''' grid is locked, for example after the report is marked complete.
    ''' </summary>
    Private Sub 选择的内容ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 选择的内容ToolStripMenuItem.Click
        If Me.Grid1.Locked = True Then Exit Sub
        Me.Label1.Text = "正在清除"
        ' Lets the status label repaint before a possibly long loop.
        Application.DoEvents()
        Dim iFirstRow As Integer, iFirstCol As Integer
        Dim iLastRow As Integer, iLastCol As Integer, m As Integer, n As Integer
        iFirstRow = Me.Grid1.Selection.FirstRow
        iLastRow = Me.Grid1.Selection.LastRow
        iFirstCol = Me.Grid1.Selection.FirstCol
        iLastCol = Me.Grid1.Selection.LastCol
        ' No real selection (all bounds 0 or less), so nothing is cleared.
        If iFirstRow <= 0 And iFirstCol <= 0 And iLastRow <= 0 And iLastCol <= 0 Then
            Me.Label1.Text = "就绪"
            Exit Sub
        End If
        ' Row 0 and column 0 are headings; a selection starting on them is moved to 1 so the
        ' headings are never cleared.
        If iFirstRow = 0 Then iFirstRow = 1
        If iFirstCol = 0 Then iFirstCol = 1
        Me.Now正粘贴 = True
        For m = iFirstRow To iLastRow
            For n = iFirstCol To iLastCol
                If Me.Grid1.Cell(m, n).Locked = False Then
                    Me.Grid1.Cell(m, n).Tag = ""
                    ' Writing a space before the empty string means the final assignment always
                    ' changes the text, even if the cell was already empty, so the grid registers
                    ' a change. The Tag, which copy prefers over Text, is cleared as well.
                    Me.Grid1.Cell(m, n).Text = " "
                    Me.Grid1.Cell(m, n).Text = ""
                    ' Raised only when at least one unlocked cell was cleared.
                    Me.bJLXiuGaiGell = True
                End If
            Next
        Next
        ' The edit box mirrors the current cell, so it is emptied too unless it is read-only.
        If Me.TextBox1.ReadOnly = False Then Me.TextBox1.Text = ""
        Me.Now正粘贴 = False
        If Me.b提示保存 = True Then
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
        Me.Label1.Text = "就绪"
    End Sub

    Private Sub 格式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 格式ToolStripMenuItem.Click
        Me.Grid1.Selection.ClearFormat()
    End Sub


    Private Sub 设置行数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置行数ToolStripMenuItem.Click
        Dim sR As String
        Dim iValue As Integer
        ' The prompt is pre-filled with the current row count, and an empty reply (Cancel) exits.
        ' Val returns a Double, so values above 10,000,000 in size are rejected before the
        ' conversion to Integer, which could otherwise overflow. Text that does not parse gives 0
        ' and is rejected by the check below. A value such as 12.6 is rounded to 13.
        sR = InputBox("请输入行数（范围1~10,000,000）：", , Me.Grid1.Rows)
        If sR = "" Then Exit Sub
        If Math.Abs(Val(sR)) > 10000000 Then Exit Sub
        iValue = Val(sR)
        If iValue = Me.Grid1.Rows Or iValue < 1 Or iValue > 10000000 Then
            Exit Sub
        End If
        Me.Grid1.Rows = iValue

    End Sub

    Private Sub 设置列数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置列数ToolStripMenuItem.Click
        Dim sC As String
        Dim iValue As Integer
        ' Same checks as the row-count prompt, applied to the column count.
        sC = InputBox("请输入列数（范围1~10,000,000）：", , Me.Grid1.Cols)
        If sC = "" Then Exit Sub
        If Math.Abs(Val(sC)) > 10000000 Then Exit Sub
        iValue = Val(sC)
        If iValue = Me.Grid1.Cols Or iValue < 1 Or iValue > 10000000 Then
            Exit Sub
        End If
        Me.Grid1.Cols = iValue
    End Sub

    Private Sub 剪切ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 剪切ToolStripMenuItem.Click
        Me.Grid1.Selection.CutData()
    End Sub

    Private Sub 复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem.Click

        ' The grid copies the selection to the clipboard first, and the clipboard text is captured
        ' below for the paste check. G_FuZhiTab is replaced by an empty table at once, so an early
        ' exit leaves an empty table rather than the previous copy.
        Me.Grid1.Selection.CopyData()
        G_FuZhiTab = New DataTable
        Dim iFirstRow As Integer, iFirstCol As Integer
        Dim iLastRow As Integer, iLastCol As Integer, m As Integer, n As Integer
        iFirstRow = Me.Grid1.Selection.FirstRow
        iLastRow = Me.Grid1.Selection.LastRow
        iFirstCol = Me.Grid1.Selection.FirstCol
        iLastCol = Me.Grid1.Selection.LastCol
        ' A selection with no positive last row or column has nothing to copy.
        If iLastRow <= 0 Or iLastCol <= 0 Then
            Exit Sub
        End If
        If iFirstRow = 0 Then iFirstRow = 1
        If iFirstCol = 0 Then iFirstCol = 1
        Dim str As String = "", bhanyoushuju As Boolean
        For i = iFirstRow To iLastRow
            For j = iFirstCol To iLastCol
                ' The private copy is built only when at least one selected cell has a non-empty
                ' Tag. A selection holding only plain text relies on the grid's own clipboard
                ' copy.
                If Me.Grid1.Cell(i, j).Tag <> "" Then
                    bhanyoushuju = True
                    Exit For
                End If
            Next
        Next
        If bhanyoushuju = False Then Exit Sub
        ' One column per selected grid column, named by its index; selecting columns 3 to 5 gives
        ' "lie3,lie4,lie5".
        For k1 = iFirstCol To iLastCol
            If str = "" Then
                str = "lie" & Trim(k1.ToString)
            Else
                str = str & ",lie" & Trim(k1.ToString)
            End If

        Next
        If str = "" Then Exit Sub
        G_FuZhiTab = gllei.GetNewDateTableStrOrDouble新表(str, "")
        ' The copy origin is stored, with 0 moved to 1. Paste subtracts it from the target
        ' position to get the row and column shift applied to formulas.
        G_FuZhiR = Me.Grid1.Selection.FirstRow
        G_FuZhic = Me.Grid1.Selection.FirstCol
        If G_FuZhiR = 0 Then G_FuZhiR = 1
        If G_FuZhic = 0 Then G_FuZhic = 1
        For i = iFirstRow To iLastRow
            Dim arow As DataRow = G_FuZhiTab.NewRow
            For j = iFirstCol To iLastCol

                ' The Tag is stored in preference to the Text, so a cell holding a formula in its
                ' Tag is copied as that formula. Empty cells stay empty in the row.
                If Me.Grid1.Cell(i, j).Tag <> "" Then
                    arow("lie" & Trim(j.ToString)) = Me.Grid1.Cell(i, j).Tag

                Else
                    If Me.Grid1.Cell(i, j).Text <> "" Then
                        arow("lie" & Trim(j.ToString)) = Me.Grid1.Cell(i, j).Text
                    End If
                End If
            Next
            G_FuZhiTab.Rows.Add(arow)
            ' Saves the clipboard text produced by CopyData. The paste handler compares it with
            ' the clipboard later to tell whether this copy is still the latest one.
            G_FuzhiBanNeiRong = System.Windows.Forms.Clipboard.GetData(DataFormats.OemText)
        Next


    End Sub

    ''' <summary>
    ''' 站贴内容
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub zhantie粘贴内容()
        ' Writes G_FuZhiTab into the grid at the selection's top-left cell. The pasted area takes
        ' the size of the copied table, not of the selection. If no copied table exists, it falls
        ' back to the grid's own paste.
        Dim idiffc As Integer, idiffr As Integer, m As Integer, n As Integer, iFirstRow As Integer, iFirstCol As Integer
        Dim iLastRow As Integer, iLastCol As Integer, str As String
        Dim i1 As Integer, j1 As Integer
        If G_FuZhiTab Is Nothing = False Then
            ' An origin of 0 means no private copy was completed, so nothing is pasted.
            If G_FuZhic = 0 Or G_FuZhiR = 0 Then Exit Sub
            ' A grid with only the heading row or column has no data cells to paste into.
            If Me.Grid1.Rows <= 1 Or Me.Grid1.Cols <= 1 Then Exit Sub
            Me.UseWaitCursor = True

            ' If the selection's first row is past its last row, no paste is made; only the wait
            ' cursor is cleared.
            If Me.Grid1.Selection.FirstRow <= Me.Grid1.Selection.LastRow Then
                iFirstRow = Me.Grid1.Selection.FirstRow
                iLastRow = Me.Grid1.Selection.LastRow
                iFirstCol = Me.Grid1.Selection.FirstCol
                iLastCol = Me.Grid1.Selection.LastCol
                If iFirstRow = 0 Then iFirstRow = 1
                If iFirstCol = 0 Then iFirstCol = 1
                ' Example: a 3x2 copy pasted at row 4, column 2 covers rows 4 to 6 and columns 2
                ' to 3. The end is then clipped to the last grid row or column, so the table
                ' indexes below stay within range.
                iLastRow = iFirstRow + G_FuZhiTab.Rows.Count - 1
                iLastCol = iFirstCol + G_FuZhiTab.Columns.Count - 1
                ' The shift from the copy origin. Copying from (2,2) and pasting at (4,2) gives
                ' idiffr 2 and idiffc 0, which are passed with every formula.
                idiffc = iFirstCol - G_FuZhic
                idiffr = iFirstRow - G_FuZhiR
                If iLastRow > Me.Grid1.Rows - 1 Then iLastRow = Me.Grid1.Rows - 1
                If iLastCol > Me.Grid1.Cols - 1 Then iLastCol = Me.Grid1.Cols - 1
                ' Redrawing is paused during the bulk writes. The two flags are raised for the
                ' duration of the paste and are lowered before the recalculation below.
                Me.Grid1.AutoRedraw = False
                bb.bxTianChong填充时 = True
                Me.Now正粘贴 = True
                ' On a locked grid no cell is written, but the selection, recalculation and
                ' repaint below still run.
                If Me.Grid1.Locked = False Then
                    For m = iFirstRow To iLastRow
                        For n = iFirstCol To iLastCol
                            If Me.Grid1.Cell(m, n).Locked = False Then
                                str = G_FuZhiTab.Rows(m - iFirstRow).Item(n - iFirstCol).ToString
                                If str <> "" Then
                                    ' Text starting with "=" is passed with the row and column
                                    ' shift to bb.XiuGai修改单元格, and its result is written. Any
                                    ' other text is written unchanged.
                                    If Mid(str, 1, 1) = "=" Then
                                        Me.Grid1.Cell(m, n).Text = bb.XiuGai修改单元格(str, idiffr, idiffc)
                                    Else
                                        Me.Grid1.Cell(m, n).Text = str

                                    End If

                                Else
                                    ' An empty copied value clears the target cell; the
                                    ' space-then-empty write makes sure a change is registered
                                    ' even on an already empty cell.
                                    If Me.Grid1.Cell(m, n).Text = "" Then
                                        Me.Grid1.Cell(m, n).Text = " "
                                        Me.Grid1.Cell(m, n).Text = ""
                                    Else
                                        Me.Grid1.Cell(m, n).Text = ""
                                    End If


                                End If
                            End If
                        Next
                    Next
                End If


                ' The pasted area becomes the new selection. The grid is then passed to bb.sj計算表格
                ' only after the paste flags are cleared.
                bgset.XuanZe选择(Me.Grid1, iFirstRow, iLastRow, iFirstCol, iLastCol)
                Me.Now正粘贴 = False
                bb.bxTianChong填充时 = False
                bb.sj计算表格(Me.Grid1, True, yonghubaobiao.GetTabCell取值的方法.d单格)
                Me.Grid1.AutoRedraw = True
                Me.Grid1.Refresh()
            End If
            Me.UseWaitCursor = False
            Exit Sub

        End If
        ' Reached when no private copy exists; the grid pastes the clipboard by itself.
        Me.UseWaitCursor = True
        Me.Grid1.Selection.PasteData()
        Me.UseWaitCursor = False

        Exit Sub
    End Sub
    Private Sub 粘贴ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴ToolStripMenuItem.Click
        ' DoEvents around the label update lets "正在粘贴.." show before the paste starts.
        Application.DoEvents()
        Me.Label1.Text = "正在粘贴.."
        Application.DoEvents()
        Me.Now正粘贴 = True
        ' The private paste is used only while the clipboard still holds exactly the text saved at
        ' copy time. After copying anything elsewhere the texts differ, and the grid's plain paste
        ' is used instead.
        If G_FuzhiBanNeiRong = System.Windows.Forms.Clipboard.GetData(DataFormats.OemText) Then
            zhantie粘贴内容()
        Else
            Me.Grid1.Selection.PasteData()
        End If

        Me.Now正粘贴 = False
        ' Repaints only when there are unsaved changes, which covers the paste just made.
        If Me.b提示保存 = True Then
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
        Me.Label1.Text = "就绪"
    End Sub

    Private Sub 刷新ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新ToolStripMenuItem2.Click
        ' The stored values are reset to 0 before the form is rebuilt. New2 must run before open
        ' so that the reload uses the current report id and condition.
        Me.bJLWeiR = 0
        Me.bJLWeic = 0
        Me.New2(gbtabNamebid, Me.bJLTiaoJian, "")
        Me.open()
    End Sub
    ''' <summary>
    ''' 标记工作完成
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 标记我的工作完成ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标记我的工作完成ToolStripMenuItem1.Click
        ' Marking complete needs write permission and no unsaved changes. A fresh 6-character
        ' endsave value and the editor are recorded on the sub-table row found by its bid. The
        ' same status is then written to the data table named by GetBaoBiaoShuJuName.
        If bxmoban.qx是否只读(Me.bJLMoBanRow) = False Then
            If Me.b提示保存 Then
                MsgBox("你对表的改动没有进行保存，请先进行保存后，再进行标记！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            Dim str查询报表数据 As String = GetBaoBiaoShuJuName(gbtabNamebid)
            endsave = gllei.ts.GetRnd生成随机字符(Now, 6, "0", "")
            Dim vb As New gl.shuju数据控制
            ' The status fields are written and update is called only when the lookup returns a
            ' row in table "b"; otherwise that row is left unchanged, but the second status update
            ' still runs.
            vb.Begin("BaoBiaoZiBiao ", "bid='" & Me.bZiBiaoRow("bid").ToString & "'")
            If vb.re.Tables("b").Rows.Count > 0 Then
                vb.row("endsave") = endsave
                vb.row("endEditTime") = gllei.GetTime
                vb.row("XiuGaiRenBid") = gllei.gShezhi公设置.G_yonghu
                vb.row("XiuGairenName") = gllei.gShezhi公设置.G_YongHuName
                vb.row("shifougengxin") = ""
                vb.row("XiaShuBiaoGengXin") = ""
                vb.row("ZhuangTai") = "已完成"

                vb.update()
            End If
            ' Single quotes in the report id and condition are doubled so they stay inside the SQL
            ' string literals; for example O'K becomes O''K.
            gllei.UpDatadata("Update  " & str查询报表数据 & "   set zhuangtai='已完成' where baobiaoBid='" & Replace(Me.gbtabNamebid, "'", "''") & "' and tiaoJian='" & Replace(Me.bJLTiaoJian, "'", "''") & "'")
            ' A completed report is made read-only on screen. bZiBiaoRow is reloaded so later
            ' checks, such as the recalculation guard, see the new status.
            Me.Grid1.Locked = True
            Me.TextBox1.ReadOnly = True
            Me.Label1.Text = "已标记为已完成"
            Me.Label3.Text = "状态：已完成"
            Me.bZiBiaoRow = bxmoban.Getzibiaorow(Me.gbtabNamebid, Me.bJLTiaoJian)
            附加显示情况("已完成")
        Else
            MsgBox("你只有只读权，不可以进行该操作！", MsgBoxStyle.Information, "提示")
        End If

    End Sub

    ''' <summary>
    ''' 取消标记工作已完成
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub 取消标记工作完成ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消标记工作完成ToolStripMenuItem1.Click
        ' Reverses the complete mark: same record fields, with status "未完成". Label3 changes only
        ' if the sub-table row was found. tz通知 runs next, and the grid is unlocked afterwards.
        If bxmoban.qx取消已完成标记权(Me.bJLMoBanRow) = False Then
            MsgBox("你没有取消完成标记的权力！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim str查询报表数据 As String = GetBaoBiaoShuJuName(gbtabNamebid)
        endsave = gllei.ts.GetRnd生成随机字符(Now, 6, "0", "")
        Dim vb As New gl.shuju数据控制
        vb.Begin("BaoBiaoZiBiao ", "bid='" & Me.bZiBiaoRow("bid").ToString & "'")
        If vb.re.Tables("b").Rows.Count > 0 Then
            vb.row("endsave") = endsave
            vb.row("endEditTime") = gllei.GetTime
            vb.row("XiuGaiRenBid") = gllei.gShezhi公设置.G_yonghu
            vb.row("XiuGairenName") = gllei.gShezhi公设置.G_YongHuName
            vb.row("shifougengxin") = ""
            vb.row("XiaShuBiaoGengXin") = ""
            vb.row("ZhuangTai") = "未完成"

            vb.update()
            Me.Label3.Text = "状态：未完成"
        End If
        gllei.UpDatadata("Update  " & str查询报表数据 & "   set zhuangtai='未完成' where baobiaoBid='" & Replace(Me.gbtabNamebid, "'", "''") & "' and tiaoJian='" & Replace(Me.bJLTiaoJian, "'", "''") & "'")
        tz通知()
        附加显示情况("未完成")
        Me.Grid1.Locked = False
        ' The edit box takes its read-only state from the lock of the selected cell, so it allows
        ' typing only where the grid does.
        Me.TextBox1.ReadOnly = Me.Grid1.Cell(Me.Grid1.Selection.FirstRow, Me.Grid1.Selection.FirstCol).Locked
        Me.bZiBiaoRow = bxmoban.Getzibiaorow(Me.gbtabNamebid, Me.bJLTiaoJian)
        Me.Label1.Text = "已标记为未完成"

    End Sub


    Private Sub 公式重算ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式重算ToolStripMenuItem.Click
        ' Recalculation is refused for completed reports and for read-only users.
        If Me.bZiBiaoRow("ZhuangTai").ToString <> "已完成" Then
            If bxmoban.qx是否只读(Me.bJLMoBanRow) = False Then
                ' The incomplete-tables list is emptied first, so only tables recorded by this
                ' CHongSuan run produce the warning and the Label2 detail list.
                bb.zhuangtai记录状态没完成表 = ""
                CHongSuan(True)
                '再提示当前还有多少没完成
                If bb.zhuangtai记录状态没完成表 <> "" Then
                    ' ZuShu gives the count shown in the warning; the red text and picture stay
                    ' until a later recalculation finds no incomplete tables.
                    Me.Label2.Text = "注意，有" & gllei.ts.ZuShu(bb.zhuangtai记录状态没完成表) & " 张表没有标记为已完成，双击查看详情。"
                    Me.Label2.ForeColor = Color.Red
                    Me.PictureBox1.Visible = True
                Else
                    Me.Label2.Text = ""
                    Me.Label2.ForeColor = Color.Black
                    Me.PictureBox1.Visible = False
                End If
            Else
                MsgBox("你只有只读权，不可以进行公式重算！", MsgBoxStyle.Information, "提示")

            End If

        Else
            MsgBox("已完成的表，不可以进行重算！", MsgBoxStyle.Information, "提示")

        End If
    End Sub

    Private Sub 标记可修改的单元格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标记可修改的单元格ToolStripMenuItem.Click
        Dim dlog As New System.Windows.Forms.ColorDialog()
        '打开选择颜色对话框设置背景颜色 
        Dim selectedColor As Color = Nothing
        '初始化这个颜色变量 
        Dim isChangeColor As Boolean = False
        '标记背景颜色是否发生变化 
        Dim i, j As Integer
        ' Only an OK in the colour dialog continues; Cancel leaves all colours unchanged.
        If dlog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            selectedColor = dlog.Color
            '修改背景颜色 
            isChangeColor = True
        End If

        '释放资源 
        dlog.Dispose()

        If Not isChangeColor Then Exit Sub


        Me.Grid1.AutoRedraw = False


        ' Every unlocked cell outside the heading row and column is coloured, which shows where
        ' users can type. Redrawing is paused during the loop and restored with a single refresh.
        For i = 1 To Me.Grid1.Rows - 1
            For j = 1 To Me.Grid1.Cols - 1
                If Me.Grid1.Cell(i, j).Locked = False Then
                    Me.Grid1.Cell(i, j).BackColor = selectedColor
                End If
            Next
        Next
        Me.Grid1.AutoRedraw = True
        Me.Grid1.Refresh()
    End Sub

End Class
