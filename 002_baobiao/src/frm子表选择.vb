''' <summary>
''' A form that lists a template's sub-tables in Grid1 and lets the user tick the ones to choose,
''' with column 1 holding "1" or "0" and each row's id kept in the Tag of column 0. On load it
''' fetches the template row, binds the filter control to it and applies the stored default ticks.
''' Each filter refresh reloads the grid and repeats the layout through Timer1. The OK button joins
''' the ticked ids with commas into gbyes, saves them into the query's "morenxuanxiang" field and
''' closes, so callers read gbyes once the form is gone.
''' </summary>
Public Class frm子表选择
    Dim bMoBan As New MoBanAndZiBiao
    Dim bMoBanbid As String
    Dim MoRen As String
    Dim gllei As New gl.gl(True)
    Dim bCXrow As DataRow
    Public gbyes As String
    Private bChaXunBid As String
    Dim bCXLei As New ChaXun
    ''' <summary>
    ''' Only stores the template id, the stored default text and the query id, which Load and the OK
    ''' button use later.
    ''' </summary>
    Sub New(ByVal MoBanBid As String, ByVal NMoRen As String, ByVal ChaXunBid As String)
        InitializeComponent()
        bMoBanbid = MoBanBid
        MoRen = NMoRen
        bChaXunBid = ChaXunBid
    End Sub
    Private bMoBanrow As DataRow
    Private Sub frm子表选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the template row can no longer be found, the user is warned and the form closes
        ' before the filter is bound.
        bMoBanrow = bMoBan.GetMoBanRow(bMoBanbid, "")
        If bMoBanrow Is Nothing Then
            MsgBox("要查询的表内容已不存在", MsgBoxStyle.Exclamation, "提示")
            Me.Close()
            Exit Sub
        End If
        TiaoJianGrid条件筛选1.BandDing(bMoBanrow)
        SetGrid默认()
    End Sub
    Dim bgset As New SetGrid.SetGrid
    Public Sub SetGrid默认()
        ' Nothing is applied when there is no stored default or the grid has only its header row.
        If MoRen = "" Then Exit Sub
        If Grid1.Rows = 1 Then Exit Sub
        Dim bs As New TextSet.XMLfast类似(MoRen, "|<|>|#|;", "|#>>")
        Dim gze As String = bs.SetOrGet属性("追加", "选择的子表号", True)
        If gze = "" Then Exit Sub
        Dim nu As Integer
        Dim gxls As DataTable = New DataTable
        gxls = gllei.GetNewDateTableStrOrDouble新表("sx,value", "")
        Dim nrow As DataRow
        ' The stored id list is counted and read item by item, and each id becomes a gxls row with
        ' value "1".
        nu = gllei.ts.ZuShu(gze)
        Dim i As Integer
        For i = 1 To nu
            nrow = gxls.NewRow
            nrow.Item("sx") = gllei.ts.QuShu(gze, i)
            nrow.Item("value") = "1"
            gxls.Rows.Add(nrow)
        Next
        Dim gls As DataTable = New DataTable
        gls = gllei.GetNewDateTableStrOrDouble新表("zbbid", "")
        Dim j As Integer
        For j = 1 To Grid1.Rows - 1
            nrow = gls.NewRow
            nrow.Item("zbbid") = Grid1.Cell(j, 0).Tag
            gls.Rows.Add(nrow)
        Next
        ' The left join keeps every grid id in the order it was added, so result row j-1 matches
        ' grid row j. For example, grid ids A,B,C with stored "A,C" give 1, empty, 1, and Val
        ' turns the empty value into 0.
        gls = gllei.zuo左连接追加列(gls, "zbbid", gxls, "sx", "value", "")
        If gls.Rows.Count > 0 Then
            For j = 1 To Grid1.Rows - 1
                Grid1.Cell(j, 1).Text = Val(gls.Rows(j - 1).Item("value").ToString)
            Next


        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Grid1.Rows > 1 Then
            ' Row 0 is the header, so a selection starting there toggles nothing.
            If Grid1.Selection.FirstRow > 0 Then
                For i As Integer = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                    If Grid1.Cell(i, 1).Text = "1" Then
                        Grid1.Cell(i, 1).Text = "0"
                    Else
                        Grid1.Cell(i, 1).Text = "1"
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Grid1.Rows > 1 Then
            If Grid1.Selection.FirstRow > 0 Then
                ' Every row is cleared, not just the selected ones, but only when the selection
                ' starts below the header.
                For i As Integer = 1 To Grid1.Rows - 1
                    Grid1.Cell(i, 1).Text = "0"
                Next
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Grid1.Rows > 1 Then
            gbyes = ""
            For i As Integer = 1 To Grid1.Rows - 1
                If Grid1.Cell(i, 1).Text = "1" Then
                    If gbyes = "" Then
                        gbyes = Grid1.Cell(i, 0).Tag
                    Else
                        gbyes = gbyes & "," & Grid1.Cell(i, 0).Tag
                    End If
                End If
            Next
            ' If nothing is ticked, the saved default is left as it was, but the form still
            ' closes.
            If gbyes <> "" Then
                ' A fresh empty instance is used, so the saved text holds only this key and
                ' replaces what was stored before.
                Dim bs As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
                bs.SetOrGet属性("追加", "选择的子表号", True) = gbyes
                bCXLei(bChaXunBid, "morenxuanxiang", bMoBanbid) = bs.GText
            End If
            Me.Close()
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub frm子表选择_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Grid1 fills the client area under the toolbar and the filter control, with a 3-pixel gap
        ' at the top.
        Grid1.Size = Me.ClientSize
        Grid1.Height = Grid1.Height - ToolStrip1.Height - TiaoJianGrid条件筛选1.Height
        Grid1.Location = New Point(0, ToolStrip1.Height + 3 + TiaoJianGrid条件筛选1.Height)
        TiaoJianGrid条件筛选1.Width = Grid1.Width
    End Sub
    Private Sub 全选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全选ToolStripMenuItem.Click
        ' Each of these menu items applies the SetGrid helper to the tick column 1.
        bgset.select全选(Me.Grid1, 1)
    End Sub

    Private Sub 全消ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全消ToolStripMenuItem.Click
        bgset.select取消选择(Me.Grid1, 1)
    End Sub

    Private Sub 返选ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 返选ToolStripMenuItem.Click
        bgset.select反选(Me.Grid1, 1)
    End Sub

    Private Sub Gridcx检索_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TiaoJianGrid条件筛选1_ShuaXing(ByVal sender As baobiao.TiaoJian条件选择For分汇总, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.ShuaXing
        ' The grid is reloaded using a row limit from the user's settings and the filter's current
        ' condition string.
        bMoBan.showgrid(bMoBanbid, Grid1, True, gllei.gShezhi公设置.g_GeXing用户个性化.g_baobiao子表显示数量, sender.GetTiaoJian条件串())
        ' The timer runs the resize layout once after the reload and then turns itself off.
        Timer1.Enabled = True
        ' The count leaves out the header row.
        Me.ToolStripLabel1.Text = " 显示：" & Str(Grid1.Rows - 1) & "  行数据"
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Grid1.Size = Me.ClientSize
        Grid1.Height = Grid1.Height - ToolStrip1.Height - TiaoJianGrid条件筛选1.Height
        Grid1.Location = New Point(0, ToolStrip1.Height + 3 + TiaoJianGrid条件筛选1.Height)
        TiaoJianGrid条件筛选1.Width = Grid1.Width
    End Sub

    Private Sub TiaoJianGrid条件筛选1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiaoJianGrid条件筛选1.Load

    End Sub
End Class
