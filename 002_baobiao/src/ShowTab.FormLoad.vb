Imports FlexCell
''' <summary>
''' ShowTab's load (open the template file, fill the sub-table's data, compute, lock), its main
''' save, recalculation, charts and the browse-history fields.
''' </summary>
Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    Private Timer1次数 As Integer = 0
    Private bx记录当前名称 As String = ""
    Private bLiuLan浏览表的条件 As String = ""
    Private jlColor浏览 As Color

    Private Sub ShowTab_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If bCaXun查询模式 <> "" Then Exit Sub
        If bJLMoBanRow Is Nothing Or bZiBiaoRow Is Nothing Then
            ' New2 has told why; the window has nothing to show.
            Me.Close()
            Exit Sub
        End If
        open()
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Opens the cached template file into Grid1, loads the sub-table's saved cells (getshow),
    ''' computes the formulas, draws the charts and locks the cells the user may not change.
    ''' </summary>
    Private Sub open()
        If bJLMoBanRow Is Nothing Or bZiBiaoRow Is Nothing Then Exit Sub
        bxg = True
        Grid1.AutoRedraw = False
        Grid1.OpenFile(bxlujing & gbtabNamebid & ".flx")
        Grid记录别名.Rows = Grid1.Rows
        Grid记录别名.Cols = Grid1.Cols
        GetAndSet别名togrid = bJLMoBanRow("bieMingAll").ToString
        bTuBiaoSet图表设置 = bJLMoBanRow("TuBiaoXingXi").ToString
        bb.bFindGetForDyname对应取数 = New TextSet.XMLfast类似(bJLMoBanRow("findget").ToString, "|<|>|#|;", "|#>>").GetTab三列()
        getshow()
        CHongSuan(False)
        QuanXianSuo(False, False)
        If bZiBiaoRow("ZhuangTai").ToString = "已完成" Then Grid1.Locked = True
        showTuBiao图表()
        Grid1.EnterKeyMoveTo = MoveToEnum.NextRow
        Grid1.AutoRedraw = True
        Grid1.Refresh()
        bxg = False
        lie行列名()
        Me.Text = bZiBiaoRow("name").ToString
        Label3.Text = "状态：" & bZiBiaoRow("ZhuangTai").ToString
        b提示保存 = False
        If bXuanDingGe <> "" Then
            Dim r As Integer = bb.getRC(bXuanDingGe, 1), c As Integer = bb.getRC(bXuanDingGe, 2)
            If r > 0 And c > 0 And r < Grid1.Rows And c < Grid1.Cols Then Grid1.Range(r, c, r, c).SelectCells()
        End If
    End Sub

    ''' <summary>Recomputes every formula of the sheet, single-cell or whole-table fetch as chosen.</summary>
    Private Sub CHongSuan(ByVal ts提示 As Boolean)
        Me.UseWaitCursor = True
        bxg = True
        bb.sj计算表格(Grid1, False, If(Gqd启动计算方法为单表, yonghubaobiao.GetTabCell取值的方法.d单格, yonghubaobiao.GetTabCell取值的方法.a全表))
        bxg = False
        Me.UseWaitCursor = False
        If ts提示 Then
            Label1.Text = "公式重算完成"
            b提示保存 = True
        End If
    End Sub

    ''' <summary>Draws the charts of bTuBiaoSet图表设置 (see Frm图表) into their cells.</summary>
    Private Sub showTuBiao图表()
        If bTuBiaoSet图表设置 = "" Then Exit Sub
        Dim x As New TextSet.XMLfast类似(bTuBiaoSet图表设置, "|<|>|#|;", "|#>>")
        Dim ids As String = x.GetId文本串
        For i As Integer = 1 To gllei.ts.ZuShu(ids)
            Dim id As String = gllei.ts.QuShu(ids, i)
            Dim w As String = x.SetOrGet属性(id, "Chart位置", True), f As String = x.SetOrGet属性(id, "数据范围", True)
            Dim r As Integer = bb.getRC(w, 1), c As Integer = bb.getRC(w, 2)
            If r < 1 Or c < 1 Or r >= Grid1.Rows Or c >= Grid1.Cols Or f = "" Then Continue For
            Grid1.AddChart(r, c)
            Dim ch As FlexCell.Chart = Grid1.Chart(r, c)
            ch.SetDataSource(bb.Getfanweizhi范围号(f, yonghubaobiao.Selecton.row1), bb.Getfanweizhi范围号(f, yonghubaobiao.Selecton.col1), bb.Getfanweizhi范围号(f, yonghubaobiao.Selecton.row2), bb.Getfanweizhi范围号(f, yonghubaobiao.Selecton.col2))
            ch.PlotBy = If(x.SetOrGet属性(id, "按行", True) = "1", FlexCell.Chart.PlotTypeEnum.Rows, FlexCell.Chart.PlotTypeEnum.Columns)
        Next
    End Sub

    ''' <summary>Saves the sheet's data into the sub-table (toolbar 保存, 保存数据).</summary>
    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click
        If bMoShi模式为浏览 Then Exit Sub
        If Grid1.EditorVisible Then Grid1.Range(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol, Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).SelectCells()
        提示保存.Enabled = False
        Lab提示保存.Visible = False
        bys取消标亮()
        save(gbFanwei)
        Dim z As DataRow = bxmoban.Getzibiaorow(gbtabNamebid, bJLTiaoJian)
        If z IsNot Nothing Then
            bZiBiaoRow = z
            endsave = z("endsave").ToString
            EndGengXingShijian = z("EndGengXingShijian").ToString
        End If
    End Sub

    ''' <summary>
    ''' Names of the sub-tables in a list of "模板bid|条件" entries (comma-separated), as a table of
    ''' 标记 (the entry), 表名, 状态 and 制表人. Nothing when the list is empty.
    ''' </summary>
    Public Function GetziBiaoName批量(ByVal lie As String) As DataTable
        If Trim(lie) = "" Then Return Nothing
        Dim t As DataTable = gllei.GetNewDateTableStrOrDouble新表("标记,表名,状态,制表人", "")
        Dim fd As New TextSet.ZhiFu任意字符分段("|")
        For i As Integer = 1 To gllei.ts.ZuShu(lie)
            Dim s As String = gllei.ts.QuShu(lie, i)
            Dim r As DataRow = t.NewRow
            r("标记") = s
            Dim z As DataRow = bxmoban.Getzibiaorow(fd.QuShu(s, 1), Mid(s, Len(fd.QuShu(s, 1)) + 2))
            If z Is Nothing Then
                Dim m As DataRow = bxmoban.GetMoBanRow(fd.QuShu(s, 1))
                r("表名") = If(m Is Nothing, s, m("name").ToString)
            Else
                r("表名") = z("name").ToString
                r("状态") = z("ZhuangTai").ToString
                r("制表人") = z("XiuGairenName").ToString
            End If
            t.Rows.Add(r)
        Next
        Return t
    End Function
End Class
