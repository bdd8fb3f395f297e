' Event handlers for the ShowTab form's menus and toolbar act on the FlexCell grid Grid1 and on
' the current template row bJLMoBanRow. Several toolbar buttons only forward to a menu handler, so
' each button and its menu item run the same code. Other handlers open secondary windows: the
' pivot-query window is kept in a field and reused, while the dialogs are disposed after use. The
' rest paste into the grid under a status flag, set the selection's alignment, save on a one-shot
' timer, and write a name-mapping result back into the template row.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports FlexCell
Imports FlexCell.Grid
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.io
Imports System.Threading
Imports System.Windows.Forms.Control


Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Four integer bounds, a first and last row and a first and last column, that describe a block
    ''' of cells.
    ''' </summary>
    Public Structure fanwei
        Public row1 As Integer
        Public row2 As Integer
        Public col1 As Integer
        Public col2 As Integer
    End Structure

    Public Enum 前进or退 As Integer
        前 = 0
        退 = 1
    End Enum

    Private Sub ToolStripButton16_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        设置自动换行ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 透视查询ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 透视查询ToolStripMenuItem.Click
        If bCaXun查询模式 <> "" Then
        End If

        ' The pivot window is built once and reused; its second argument is a cell address made
        ' from the selection's first column and first row.
        If bFrmTouShi透视窗 Is Nothing Then
            bFrmTouShi透视窗 = New Form透视查询(bJLMoBanRow, bb.ExcelMode(Grid1.Selection.FirstCol) & Trim(Grid1.Selection.FirstRow.ToString), "")
            ' Making this form the owner keeps the pivot window above it and closes it together
            ' with it.
            bFrmTouShi透视窗.Owner = Me
            bFrmTouShi透视窗.Show()
        Else
            ' Created turns False once the window's handle has been destroyed, for example after
            ' it is closed, so a fresh instance is built instead of showing a dead one.
            If bFrmTouShi透视窗.Created Then
                bFrmTouShi透视窗.Show()
            Else
                bFrmTouShi透视窗 = New Form透视查询(bJLMoBanRow, bb.ExcelMode(Grid1.Selection.FirstCol) & Trim(Grid1.Selection.FirstRow.ToString), "")
                bFrmTouShi透视窗.Owner = Me
                bFrmTouShi透视窗.Show()
            End If
        End If
    End Sub

    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        浏览模式ToolStripMenuItem_Click(sender, e)
    End Sub


    Private Sub ToolStripButton17_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click

        透视查询ToolStripMenuItem_Click(sender, e)

    End Sub
    Private Sub 模板说明ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 模板说明ToolStripMenuItem.Click
        ' The dialog exists before the null check, so the early exit must dispose it itself.
        Dim frm说明 As New MoBan模板说明
        If bJLMoBanRow Is Nothing Then
            frm说明.Dispose()
            Exit Sub
        End If

        Try
            ' Without edit rights the save button is disabled and the text is read-only, so the
            ' dialog can only be viewed.
            If bxmoban.qx可以修改本模板格式(bJLMoBanRow) = False Then
                frm说明.ToolStripButton1.Enabled = False
                frm说明.TextBox1.ReadOnly = True
            End If
            frm说明.Tag = bJLMoBanRow("bid").ToString
            frm说明.TextBox1.Text = bJLMoBanRow("Shuoming").ToString
            frm说明.Text = "表填报说明" & "-" & bJLMoBanRow("name").ToString

            frm说明.ShowDialog()
        Catch ex As Exception
            ' Any failure while filling or showing the dialog lands here, and Finally still
            ' disposes it.
            MsgBox("出错，不可以查看，请联系管理员！" & Err.Description, MsgBoxStyle.Exclamation, "提示出错")
        Finally
            frm说明.Dispose()
        End Try

    End Sub


    Private Sub 粘贴文本ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴文本ToolStripMenuItem.Click
        ' DoEvents on both sides of the label change lets the status text repaint before PasteData
        ' holds the UI thread.
        Application.DoEvents()
        Label1.Text = "正在粘贴.."
        Application.DoEvents()
        ' The Finally block resets this flag and the label even when PasteData throws.
        Now正粘贴 = True

        Try
            Grid1.Selection.PasteData()
        Finally
            Now正粘贴 = False
            Label1.Text = "就绪"
        End Try

        ' The grid is forced to redraw only when b提示保存 is True.
        If b提示保存 = True Then
            Grid1.AutoRedraw = True
            Grid1.Refresh()
        End If

        Label1.Text = "就绪"
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub




    Private Sub 公式设置工具ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式设置工具ToolStripMenuItem.Click
        Dim frm As New 公式设置工具

        frm.Owner = Me
        frm.Show()

    End Sub

    ''' <summary>
    ''' Each alignment handler applies one AlignmentEnum value to every cell in the current
    ''' selection.
    ''' </summary>
    Private Sub 左上ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左上ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.LeftTop

    End Sub


    Private Sub 上中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左上中ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.CenterTop
    End Sub

    Private Sub 上右ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上右ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.RightTop
    End Sub

    Private Sub 默认ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 默认ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.GeneralGeneral
    End Sub

    Private Sub 下左ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下左ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.LeftBottom
    End Sub

    Private Sub 下中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下中ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.CenterBottom
    End Sub

    Private Sub 下右ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下右ToolStripMenuItem.Click
        Grid1.Selection.Alignment = AlignmentEnum.RightBottom
    End Sub
    Private Sub 提示保存_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 提示保存.Tick
        提示保存.Enabled = False
        bys取消标亮()
        save(gbFanwei)
        Lab提示保存.Visible = False
    End Sub

    Private Sub 对应名称关系ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 对应名称关系ToolStripMenuItem.Click
        Dim frm As findgetfrm对应名称关系

        ' The dialog starts from the current mapping, and it is written back only when frm.gYes is
        ' True after the dialog closes.
        frm = New findgetfrm对应名称关系(bb.bFindGetForDyname对应取数)
        frm.ShowDialog()

        If frm.gYes Then
            Dim b As String
            b = bTGridXinXi.TabtoText(frm.bzhi)
            ' An empty text is stored as DBNull rather than as an empty string.
            If b = "" Then
                bJLMoBanRow("findget") = DBNull.Value
            Else
                bJLMoBanRow("findget") = b
            End If
            bb.bFindGetForDyname对应取数 = frm.bzhi
        End If
        ' ShowDialog does not dispose the form, so this is done after frm.bzhi has been read.
        frm.Dispose()
    End Sub


End Class
