' Sets up the ShowTab report form, with menu and toolbar handlers for template properties,
' reloading the format file, editing formulas and tracing inter-table fetches. New2 looks up the
' template row and the sub-table row for a template bid and save condition, and snapshots the
' sub-table's save and update markers. It then parses the saved range and downloads the template's
' .flx file when a local text record does not show the current version. The form calculator bb
' receives the open condition and table key in New2. Show引用的表 copies that key into a separate
' calculator and runs it on the scratch grid Grid2, which holds a copy of Grid1.
Imports FlexCell
Imports TongYong
Imports gl
Imports TextSet
Imports ReadAndWriteText
Imports System.IO
Imports CSExpressionCalculatorClassLibrary
Imports JiBenXinXi
Partial Public Class ShowTab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch grid: Show引用的表 copies every Grid1 cell's text and tag into it, so a single cell can
    ''' be recalculated away from the grid the user sees.
    ''' </summary>
    Friend WithEvents Grid2 As FlexCell.Grid

    Public Gqd启动计算方法为单表 As Boolean = True
    Public gts退出时提示 As Boolean = True

    Dim gbtabName As String
    ''' <summary>
    ''' Template folder under the application start path, kept with a trailing backslash so file
    ''' names can be appended directly; New2 drops that last character before creating the
    ''' directory.
    ''' </summary>
    Dim bxlujing As String = Application.StartupPath + "\报表模板\"
    Dim bxmoban As New MoBanAndZiBiao
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Filled by New2 from the four parts of the template's savefanwei value: parts 1 and 2 give
    ''' row1 and row2, parts 3 and 4 give col1 and col2.
    ''' </summary>
    Public gbFanwei As fanwei '保存的有效范围，指数到excel行列编号
    ''' <summary>
    ''' Snapshot of the sub-table's endsave taken in New2; the properties dialog prints it beside
    ''' the current database value, so a difference shows the table was saved again after opening.
    ''' </summary>
    Dim endsave As String
    Dim bgset As SetGrid.SetGrid = New SetGrid.SetGrid
    ''' <summary>
    ''' New2 gives this calculator the open condition and the table key derived from it; Show引用的表
    ''' reuses that key and bFindGetForDyname对应取数 in its own instance.
    ''' </summary>
    Private WithEvents bb As New yonghubaobiao(Now.Year, Now.Month, Now.Day, False)

    Dim bty As New TongYongData("")

    Dim bZiBiaoRow As DataRow
    Dim bJLTiaoJian As String
    Dim bXuanDingGe As String

    Dim EndGengXingShijian As String '打开工作表时的报表更新时间

    Public bMoShi模式为浏览 As Boolean = False
    Dim bJLLiuLan浏览历史 As String = ""
    Private b提示保存 As Boolean = False

    Dim byhlei As New JiBenXinXi.YongHu("")

    Dim bJL原 As String = ""
    Dim bJL原tag As String = ""
    Dim bJLWeiR As Integer = 0
    Dim bJLWeic As Integer = 0
    Dim bJLXiuGaiGell As Boolean = False

    Dim bJLQu单元名 As Boolean = False
    Dim bJLNow自动取名 As Boolean = False
    Dim bJL是否自动选回 As Boolean = False

    Dim bCaXun查询模式 As String = ""
    Public BCaXun_汇总的单元范围 As String = ""

    ''' <summary>
    ''' Reads the BaoBiaoName row for the current template bid and prints its fields, then the
    ''' sub-table's fields and the form's snapshots; when the template name is empty the dialog
    ''' opens blank.
    ''' </summary>
    Private Sub 属性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 属性ToolStripMenuItem.Click
        Dim mfom As New viewshuxing
        Dim sn As String

        Dim ds As New shuju数据控制

        ds.Begin("BaoBiaoName", "bid='" & SqlText(gbtabNamebid) & "'")
        If ds.row("name") <> "" Then
            sn = "--------------------以下是模板信息" & gllei.ts.H回车
            sn = sn & "编号:" & ds.row("bianhao") & gllei.ts.H回车
            sn = sn & "表名:" & ds.row("name") & gllei.ts.H回车
            sn = sn & "有效保存范围:" & (ds.row("savefanwei")) & gllei.ts.H回车
            sn = sn & "模板名称:" & ds.row("mobanname") & gllei.ts.H回车
            sn = sn & "存储关键项:" & ds.row("tiaoJianxiangmu") & gllei.ts.H回车
            sn = sn & gllei.ts.H回车
            sn = sn & "创建人:" & byhlei.GetNameforBid(ds.row("Chuangjianren")) & gllei.ts.H回车
            sn = sn & "创建时间:" & (ds.row("chuangjianshijian")).ToString() & gllei.ts.H回车
            sn = sn & gllei.ts.H回车
            sn = sn & "最后修改时间:" & ds.row("editdate") & gllei.ts.H回车

            sn = sn & "最后修改人:" & byhlei.GetNameforBid(ds.row("editEndRen")) & gllei.ts.H回车
            sn = sn & gllei.ts.H回车 & gllei.ts.H回车 & "--------------------以下是子表信息" & gllei.ts.H回车 & gllei.ts.H回车
            ' The sub-table row is fetched again by template bid and open condition instead of
            ' reusing bZiBiaoRow, so the dialog shows current database values, and a missing row
            ' is reported as deleted.
            Dim drow As DataRow = bxmoban.Getzibiaorow(gbtabNamebid, bJLTiaoJian)
            If drow Is Nothing Then
                sn = sn & "子表已被删除!"
            Else
                sn = sn & "表名:" & drow.Item("name").ToString() & gllei.ts.H回车
                sn = sn & "bid:" & drow.Item("bid").ToString() & gllei.ts.H回车
                sn = sn & "模板报表的bid:" & drow.Item("mobanbid").ToString() & gllei.ts.H回车
                sn = sn & "保存条件:" & drow.Item("savewhere").ToString() & gllei.ts.H回车
                sn = sn & "创建时间:" & drow.Item("ChuanJianTime").ToString() & gllei.ts.H回车
                sn = sn & "最后修改时间:" & drow.Item("endEditTime").ToString() & gllei.ts.H回车
                sn = sn & "修改人id:" & drow.Item("XiuGaiRenBid") & gllei.ts.H回车
                sn = sn & "修改人名称:" & drow.Item("XiuGairenName").ToString() & gllei.ts.H回车
                sn = sn & "状态:" & drow.Item("ZhuangTai").ToString() & gllei.ts.H回车
                sn = sn & "是否更新:" & drow.Item("shifougengxin").ToString() & gllei.ts.H回车
                sn = sn & "影响本表要更新的表:" & drow.Item("XiaShuBiaoGengXin").ToString() & gllei.ts.H回车

                sn = sn & gllei.ts.H回车

                sn = sn & "打开时最后的保存标记:" & endsave & gllei.ts.H回车
                sn = sn & "数据库最后的保存标记:" & drow.Item("endsave").ToString() & gllei.ts.H回车
                sn = sn & gllei.ts.H回车
                sn = sn & "最后通知要更新的标记:" & drow.Item("EndGengXingShijian").ToString() & gllei.ts.H回车
                sn = sn & "打开时通知更新的标记:" & EndGengXingShijian & gllei.ts.H回车
                sn = sn & gllei.ts.H回车
                sn = sn & "本表更新后，关联更新表(本表被哪些表取过数):" & drow.Item("BeiQuShuJiLu").ToString() & gllei.ts.H回车
                sn = sn & gllei.ts.H回车
                sn = sn & "所有取过的外表名称:" & bb.WaiBiaoName所有取过的外表名称 & gllei.ts.H回车
                sn = sn & gllei.ts.H回车

                sn = sn & "最近一次取外表数，外表没有标记为完成的表:" & bb.zhuangtai记录状态没完成表 & gllei.ts.H回车
                sn = sn & gllei.ts.H回车
                sn = sn & "备注:" & drow.Item("beizhu").ToString() & gllei.ts.H回车
            End If
        Else
            sn = ""
        End If

        mfom.TextBox1.Text = sn
        mfom.ShowDialog()


    End Sub

    Private bchaxun As Frmfind = New Frmfind(Grid1)
    Private Now正粘贴 As Boolean = False
    Private bTGridXinXi As TextSet.XMLfast类似 = New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Private bLouLanFen As TextSet.ZhiFu任意字符分段 = New TextSet.ZhiFu任意字符分段("<F>")
    Private BFanWei要亮的格 As String = ""

    ''' <summary>
    ''' When cx查询 is given, only the query mode is stored and New2 is skipped, so no template or
    ''' sub-table is loaded and the local template file is not checked.
    ''' </summary>
    Public Sub New(ByVal MoBanHao As String, ByVal TiaoJian As String, Optional ByVal XuanDingGe As String = "", Optional ByVal cx查询 As String = "")
        InitializeComponent()
        If cx查询 = "" Then
            Call New2(MoBanHao, TiaoJian, XuanDingGe)
        Else
            bCaXun查询模式 = cx查询
        End If
    End Sub

    ''' <summary>
    ''' Loads everything the form needs for one template bid and save condition; each early Exit Sub
    ''' leaves bZiBiaoRow, gbFanwei and the later fields unset.
    ''' </summary>
    Private Sub New2(ByVal MoBanHao As String, ByVal TiaoJian As String, Optional ByVal XuanDingGe As String = "")
        Me.UseWaitCursor = True
        gbtabNamebid = MoBanHao
        ' Rebuilds bty over the report-system table-name settings, keyed by shuxing with values in
        ' zhi, filtered to the current account set so GetRowForBid finds only its templates.
        bty = New TongYongData(bty.GetTab("报表系统表名设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bty.Col(TongYongData.sx属性.Filter) = "zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'  "
        bJLMoBanRow = bty.GetRowForBid(gbtabNamebid)

        If bJLMoBanRow Is Nothing Then
            MsgBox("没有指定的模板，本窗口自动退出", MsgBoxStyle.Information, "提示")
            Exit Sub

        End If
        bXuanDingGe = XuanDingGe
        ' The sub-table is identified by the pair of save condition and template bid, both passed
        ' through SqlText; if several rows match, only the first is used.
        Dim 找到子表记录 As New DataTable

        找到子表记录 = gllei.GetDataTable("select * from BaoBiaoZiBiao where  savewhere='" & SqlText(TiaoJian) & "' and mobanbid='" & SqlText(MoBanHao) & "'")


        If 找到子表记录.Rows.Count = 0 Then
            MsgBox("没有找到要打开的表", MsgBoxStyle.Information, "提示退出")
            Exit Sub
        End If

        bZiBiaoRow = 找到子表记录.Rows(0)

        endsave = bZiBiaoRow.Item("endsave").ToString()
        EndGengXingShijian = bZiBiaoRow.Item("EndGengXingShijian").ToString()

        Me.gbtabName = bZiBiaoRow.Item("name").ToString()
        bJLTiaoJian = TiaoJian
        bb.baobiaoTiaoJian = TiaoJian '有些计算条件中带有条件
        bb.BiaoTab关键字 = bxmoban.GetTJtoTab条件变表(TiaoJian)
        ' Val turns a missing or non-numeric part of savefanwei into 0.
        gbFanwei.row1 = Val(gllei.ts.QuShu(bJLMoBanRow.Item("savefanwei").ToString(), 1))
        gbFanwei.row2 = Val(gllei.ts.QuShu(bJLMoBanRow.Item("savefanwei").ToString(), 2))
        gbFanwei.col1 = Val(gllei.ts.QuShu(bJLMoBanRow.Item("savefanwei").ToString(), 3))
        gbFanwei.col2 = Val(gllei.ts.QuShu(bJLMoBanRow.Item("savefanwei").ToString(), 4))

        Dim reader As ReadAndWriteText.ReadAndWriteText = New ReadAndWriteText.ReadAndWriteText
        ' Dir returns an empty string when the folder is absent; Mid strips the trailing backslash
        ' before the folder is created.
        If Dir(bxlujing, FileAttribute.Directory) = "" Then My.Computer.FileSystem.CreateDirectory(Mid(bxlujing, 1, bxlujing.Length - 1))

        ' The record file holds one "bid|version" line per template already downloaded to this
        ' folder.
        Dim lenn As Integer = reader.GetLineLen(bxlujing + "报表模板记录.txt")
        ' True means the .flx must be fetched; it turns False only when a line equals this bid and
        ' the current filebanben exactly, e.g. line "T1|3" with filebanben 3 skips the download,
        ' with filebanben 4 it does not.
        Dim bip版本 As Boolean = True
        Dim dtable As New DataTable

        dtable = gllei.GetNewDateTableStrOrDouble新表("表名,版本", "")

        Dim fz As New TextSet.ZhiFu任意字符分段("|")

        ' Every line is also copied into dtable so the file can be rewritten afterwards with this
        ' template's version updated.
        If lenn > 0 Then
            Dim str As String
            Dim dr As DataRow
            For i As Integer = 1 To lenn
                str = reader.R(i, bxlujing + "报表模板记录.txt")
                If str = MoBanHao & "|" & bJLMoBanRow.Item("filebanben").ToString Then
                    bip版本 = False

                End If

                dr = dtable.NewRow
                dr.Item("表名") = fz.QuShu(str, 1)
                dr.Item("版本") = fz.QuShu(str, 2)

                dtable.Rows.Add(dr)
            Next
        End If

        ' A matching version line is not enough: a deleted .flx file also forces a download.
        If bip版本 = False Then
            If Dir(bxlujing & gbtabNamebid & ".flx") = "" Then  '从数据库有bid取出文件，并保存
                bip版本 = True
            End If
        End If

        If bip版本 = True Then
            ' Writes the stored file whose bid is the template's filebid to the folder as
            ' <template bid>.flx.
            Dim se As New easyFileSave
            se.UpdateFile(bJLMoBanRow.Item("filebid").ToString, bxlujing & gbtabNamebid & ".flx")

            If lenn > 0 Then
                Dim bip表中没有 As Boolean = True
                For i As Integer = 1 To lenn
                    If dtable.Rows(i - 1).Item("表名").ToString <> gbtabNamebid Then
                        reader.W(i, dtable.Rows(i - 1).Item("表名").ToString & "|" & dtable.Rows(i - 1).Item("版本").ToString, bxlujing + "报表模板记录.txt")
                    Else

                        reader.W(i, dtable.Rows(i - 1).Item("表名").ToString & "|" & bJLMoBanRow.Item("filebanben").ToString, bxlujing + "报表模板记录.txt")
                        bip表中没有 = False
                    End If
                Next
                If bip表中没有 Then
                    reader.W(lenn + 1, gbtabNamebid & "|" & bJLMoBanRow.Item("filebanben").ToString, bxlujing + "报表模板记录.txt")
                End If
            Else
                reader.W(lenn + 1, gbtabNamebid & "|" & bJLMoBanRow.Item("filebanben").ToString, bxlujing + "报表模板记录.txt")
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 删除本表数据库中的值ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Re-runs New2 for the current template and condition, refreshing database rows and the local
    ''' .flx, then loads the bare format file into Grid1, replacing any unsaved values, hence the
    ''' confirmation.
    ''' </summary>
    Private Sub 只打开格式文件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 只打开格式文件ToolStripMenuItem.Click
        If MsgBox("请确定已保存当前数据后，再进行该操作，是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
            Call New2(gbtabNamebid, bJLTiaoJian)
            Grid1.OpenFile(bxlujing + gbtabNamebid + ".flx")
            Grid1.EnterKeyMoveTo = MoveToEnum.NextRow
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Acts only when the selection starts past row 0 and column 0 and neither cell nor grid is
    ''' locked; the formula lives in the cell's Tag, which is preloaded into the wizard.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If (Grid1.Selection.FirstRow > 0) And (Grid1.Selection.FirstCol > 0) Then
            If (Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Locked = False) And (Grid1.Locked = False) Then

                Dim mfom As New GongShi公式向导
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then mfom.Text = "公式向导"

                mfom.gbjlTiaoJian = bJLTiaoJian
                If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag <> "" Then
                    mfom.RichTextBox1.Text = Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag
                End If
                mfom.ShowDialog()
                ' Cancelling the wizard leaves the cell untouched.
                If mfom.g确定 = False Then
                    Exit Sub
                End If
                Dim hh, cc As Integer
                hh = Grid1.Selection.FirstRow
                cc = Grid1.Selection.FirstCol
                ' A non-empty result is stored with one leading "=", e.g. "A1+B1" becomes
                ' "=A1+B1", and shown in the cell and TextBox1; an empty result clears both Text
                ' and Tag.
                If mfom.byes <> "" Then
                    If Mid(mfom.byes, 1, 1) = "=" Then
                        Grid1.Cell(hh, cc).Tag = mfom.byes
                    Else
                        Grid1.Cell(hh, cc).Tag = "=" & mfom.byes
                    End If
                    Grid1.Cell(hh, cc).Text = Grid1.Cell(hh, cc).Tag
                    If Grid1.Cell(hh, cc).Tag <> "" Then
                        TextBox1.Text = Grid1.Cell(hh, cc).Tag
                    Else
                        TextBox1.Text = Grid1.Cell(hh, cc).Text
                    End If
                Else
                    Grid1.Cell(hh, cc).Text = ""
                    Grid1.Cell(hh, cc).Tag = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a formula in the selected cell and the 数据追踪权 permission on the template row; the
    ''' dialog opens only when Show引用的表 added rows beyond the header.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click

        If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag = "" Then
            Exit Sub
        End If
        If bxmoban.qx数据追踪权(bJLMoBanRow) = False Then
            MsgBox("你没有 数据追踪权", MsgBoxStyle.Information, "提示")

        Else
            Dim frm As New baobiao.frmyin引用表()
            Call Show引用的表(frm.Grid1, bJLTiaoJian)
            If frm.Grid1.Rows > 1 Then
                frm.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the other-table sources used by the formula of cell Gxr, Gxc, filling grid g; a 0 for
    ''' either means the current selection.
    ''' </summary>
    Private Sub Show引用的表(ByVal g As FlexCell.Grid, ByVal liulantj条件 As String, Optional ByVal Gxr As Integer = 0, Optional ByVal Gxc As Integer = 0)
        If Grid1.Cell(Grid1.Selection.FirstRow, Grid1.Selection.FirstCol).Tag = "" Then
            Exit Sub
        End If
        Grid2.Rows = Grid1.Rows
        Grid2.Cols = Grid1.Cols
        For mi As Integer = 0 To Grid1.Rows - 1
            For j1 As Integer = 0 To Grid1.Cols - 1
                Grid2.Cell(mi, j1).Text = Grid1.Cell(mi, j1).Text
                Grid2.Cell(mi, j1).Tag = Grid1.Cell(mi, j1).Tag
            Next
        Next

        ' A separate calculator with gettabcell返回引用表 set, so evaluating the cell records the
        ' referenced tables for GetTinYong得到引用表.
        Dim bb As New yonghubaobiao("", "", "", True)

        bb.gettabcell返回引用表 = True
        bb.baobiaoTiaoJian = liulantj条件
        If Gxr = 0 Then Gxr = Grid1.Selection.FirstRow
        If Gxc = 0 Then Gxc = Grid1.Selection.FirstCol

        g.Rows = 1
        bb.BiaoJian已表间取数 = False
        bb.BiaoTab关键字 = Me.bb.BiaoTab关键字
        bb.bFindGetForDyname对应取数 = Me.bb.bFindGetForDyname对应取数
        bb.SetGrid计算单格(Grid2, Gxr, Gxc, Grid1.Cell(Gxr, Gxc).Tag)
        ' The flag is cleared before the calculation and read after, so it tells whether this
        ' cell's formula made any inter-table fetch.
        If bb.BiaoJian已表间取数 = False Then
            MsgBox("公式中没有表间取数函数", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim tab As New DataTable
        tab = bb.GetTinYong得到引用表
        If tab.Rows.Count = 0 Then
            MsgBox("没有得到要取数的明细信息", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim tabmobanname As New DataTable
        tabmobanname = gllei.GetDataTable("select bid,bianhao,name,tiaoJianxiangmu from BaoBiaoName ")
        ' First left join matches each reference's 引用的模板名 to BaoBiaoName.bid, adding the template
        ' number, name and key fields as mb编号, 模板名 and tiaoJianxiangmu; unmatched rows keep empty
        ' values.
        Dim left As New gl.gl.LianJieBiao联接表结构
        Dim right As New gl.gl.LianJieBiao联接表结构

        left.tab = tab
        left.LianJieCol联接列 = "引用的模板名"
        left.SelectCol返回文本列 = "子表名,单元格,条件,状态,值"

        right.tab = tabmobanname
        right.LianJieCol联接列 = "bid"
        right.SelectCol返回文本列 = "bianhao,name,tiaoJianxiangmu"
        right.SelectAsCol返回列别名 = "mb编号,模板名,tiaoJianxiangmu"

        Dim tabnew As New DataTable
        tabnew = gllei.LJ_OUTERJoin联接(left, right, gl.gl.连接方式.左联接)
        left.tab = tabnew
        left.LianJieCol联接列 = "子表名"
        left.SelectCol返回文本列 = "mb编号,模板名,单元格,条件,状态,值,tiaoJianxiangmu,引用的模板名"
        left.SelectAsCol返回列别名 = ""


        ' The second join keys sub-tables by bid overwritten in memory with "mobanbid savewhere",
        ' e.g. "A01" and "X" give "A01 X", which is matched against 子表名 to fetch the sub-table's
        ' name.
        Dim 表名连接用 As New DataTable

        表名连接用 = gllei.GetDataTable("select name,bid,mobanbid,savewhere from BaoBiaoZiBiao ")
        If 表名连接用.Rows.Count > 0 Then
            For i As Integer = 0 To 表名连接用.Rows.Count - 1
                表名连接用.Rows(i).Item("bid") = 表名连接用.Rows(i).Item("mobanbid").ToString & " " & 表名连接用.Rows(i).Item("savewhere").ToString
            Next i
        End If
        right.tab = 表名连接用
        right.LianJieCol联接列 = "bid"
        right.SelectCol返回文本列 = "name"
        right.SelectAsCol返回列别名 = ""


        tabnew = gllei.LJ_OUTERJoin联接(left, right, gl.gl.连接方式.左联接)
        ' Unmatched templates show "#无效模板名#" and matched ones "number name"; an empty 条件 falls
        ' back to the template's tiaoJianxiangmu.
        For i As Integer = 0 To tabnew.Rows.Count - 1
            If tabnew.Rows(i).Item("模板名").ToString = "" Then
                tabnew.Rows(i).Item("模板名") = "#无效模板名#"
            Else
                tabnew.Rows(i).Item("模板名") = tabnew.Rows(i).Item("mb编号").ToString & " " & tabnew.Rows(i).Item("模板名").ToString
            End If

            If tabnew.Rows(i).Item("条件").ToString = "" Then tabnew.Rows(i).Item("条件") = tabnew.Rows(i).Item("tiaoJianxiangmu").ToString
        Next

        g.ExtendLastCol = True
        g.Locked = True

        bgset.setGeShi("子表名,值,条件,单元格,状态,引用的模板名", "", g, True)

        ' One header row plus one row per reference; DataToGridcol writes source columns name, 值,
        ' 条件, 单元格, 状态 and 模板名 into the displayed columns in that order from row 1.
        g.Rows = tabnew.Rows.Count + 1

        bgset.DataToGridcol(tabnew, "子表名,值,条件,单元格,状态,引用的模板名", "name,值,条件,单元格,状态,模板名", g, 0, 1, "引用的模板名", CStr(0), False)

        bgset.AutoFit自动调整列宽(g)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. a'b becomes
    ''' a''b; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Collects cells whose formula calls gettabcell in any letter case, skipping row 0 and column
    ''' 0; each address is bb.ExcelMode of the column followed by the row number, passed through
    ''' AddTextTo串中无就增加 into the result string.
    ''' </summary>
    Private Function Get有外表取数公式的单元格() As String
        Dim ig As String = ""

        For i As Integer = 1 To Grid1.Rows - 1
            For j As Integer = 1 To Grid1.Cols - 1
                If Grid1.Cell(i, j).Tag <> "" Then
                    If InStr(Grid1.Cell(i, j).Tag.ToLower, "gettabcell(") > 0 Then
                        ig = gllei.ts.AddTextTo串中无就增加(ig, bb.ExcelMode(j) & i.ToString)
                    End If

                End If
            Next
        Next
        Return ig
    End Function

End Class
