' Form for editing saved query-command records through a JianDanset简单设置 helper, which lists the
' records in TreeView1 and does the add, edit, delete and save work. The helper is created in the
' Load handler, and every toolbar handler relies on it. When the user picks a report template,
' Grid2 is filled with that template's queries, and column 1 gets a checkbox. On save, the id of
' the first ticked row goes into the record as its default query.
Imports JiBenXinXi

Public Class Form领导查询设置
    Dim gllei As New gl.gl(True)
    Private bMoBanLei As New MoBanAndZiBiao()
    Private WithEvents bsetlie As JianDanset简单设置

    Private bgset As New SetGrid.SetGrid


    ''' <summary>
    ''' Sends the four field values and the default-query id to the helper. A non-empty return
    ''' string is shown as a message.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '保存
        Dim strts As String
        strts = bsetlie.save(TextBox4.Text, TextBox1.Text, "", TextBox2.Text, TextandButton1.Tag, GetMoRen默认查询(), "", "", "", "", "")

        If strts <> "" Then
            MsgBox(strts)
        End If
    End Sub

    ''' <summary>
    ''' Scans the data rows from 1 down, skipping header row 0. Returns the column-0 Tag of the
    ''' first row whose checkbox is "1" and whose Tag is not empty. For example, if rows 2 and 3 are
    ''' both ticked, row 2's id is returned. The result is "" when nothing is ticked or the grid has
    ''' only its header.
    ''' </summary>
    Private Function GetMoRen默认查询() As String
        Dim INtx As Integer
        Dim rst As String
        rst = ""
        If Grid2.Rows > 1 Then
            For INtx = 1 To Grid2.Rows - 1
                If Grid2.Cell(INtx, 1).Text = "1" Then
                    If Grid2.Cell(INtx, 0).Tag <> "" Then
                        rst = Grid2.Cell(INtx, 0).Tag
                        Exit For
                    End If
                End If
            Next
        End If
        Return rst

    End Function

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub


    ''' <summary>
    ''' The tree display is drawn from the helper's own data as soon as it is built.
    ''' </summary>
    Private Sub Form领导查询设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bsetlie = New JianDanset简单设置("账表查询命令设置", gllei.gShezhi公设置.G_zhangTao, "", gllei.gShezhi公设置.G_yonghu, "2,2")
        bsetlie.bty.bty.ShowTree(TreeView1)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' 修改
        Dim stall As String
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If TreeView1.SelectedNode.Tag <> "" Then
            ' A non-empty result means the record could not be loaded, so the fields are left as
            ' they were.
            stall = bsetlie.Edit(TreeView1.SelectedNode.Tag)

            If stall <> "" Then MsgBox(stall) : Exit Sub
            ToolStripLabel1.Text = "状态：修改"
            TextBox4.Text = bsetlie.GetZhi(JianDanset简单设置.Lie数据列.bianhao)
            TextBox1.Text = bsetlie.GetZhi(JianDanset简单设置.Lie数据列.name)
            TextBox2.Text = bsetlie.GetZhi(JianDanset简单设置.Lie数据列.Text)
            ' The Beizhu column holds the template id. Guanlian1 holds the saved default query id,
            ' which is passed on so its row is ticked again.
            TextandButton1.Tag = bsetlie.GetZhi(JianDanset简单设置.Lie数据列.Beizhu)
            TextandButton1.Text = bMoBanLei.GetMoBanName(TextandButton1.Tag)

            ShowTabChaXun(TextandButton1.Tag, bsetlie.GetZhi(JianDanset简单设置.Lie数据列.Guanlian1))

        End If

    End Sub
    Private Sub TextandButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextandButton1.Click
        '选择那个表
        Dim bset As New Formset选择我的报表的模板表
        bset.ShowDialog()
        If bset.Gyes <> "" Then

            ' Gyes packs the id as field 1 and the display name as field 2. The dialog is disposed
            ' only after they are read.
            TextandButton1.Text = gllei.ts.QuShu(bset.Gyes, 2)
            TextandButton1.Tag = gllei.ts.QuShu(bset.Gyes, 1)
            ShowTabChaXun(TextandButton1.Tag)
        End If
        bset.Dispose()

    End Sub

    Private Sub TextandButton1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextandButton1.Load

    End Sub
    ''' <summary>
    ''' With an empty MobanBid, tab stays an empty DataTable rather than Nothing, so the grid is
    ''' reset to its header row only.
    ''' </summary>
    Private Sub ShowTabChaXun(ByVal MobanBid As String, Optional ByVal MoRen已有查询bid As String = "")
        Dim bset As New ChaXun()
        Dim tab As New DataTable()
        If MobanBid <> "" Then
            tab = bset.GetTabForMoBan查询名称(MobanBid)
        End If

        Grid2.ExtendLastCol = True
        Grid2.SelectionMode = FlexCell.SelectionModeEnum.ByRow

        If tab Is Nothing Then Exit Sub

        Grid2.Cols = 4

        Grid2.Cell(0, 2).Text = "查询名称"
        Grid2.Cell(0, 3).Text = "查询方法"

        ' The grid is unlocked just long enough to change the column type, then its previous lock
        ' state is restored.
        If Grid2.Column(1).CellType <> FlexCell.CellTypeEnum.CheckBox Then
            Dim bool As Boolean = Grid2.Locked
            If Grid2.Locked Then Grid2.Locked = False
            Grid2.Cell(0, 1).Text = "选择"
            Grid2.Column(1).CellType = FlexCell.CellTypeEnum.CheckBox
            Grid2.Locked = bool
        End If

        ' One row per query, plus the header row.
        Grid2.Rows = tab.Rows.Count + 1

        bgset.DataToGridcol(tab, "查询名称,查询方法", "name,lei", Grid2, 0, 1, "bid", "0", False)


        ' Ticks only the row whose column-0 Tag matches the given id and clears every other row.
        ' Without an id, the ticks are left as filled.
        If MoRen已有查询bid <> "" Then
            If Grid2.Rows > 1 Then
                Dim inti As Integer
                For inti = 1 To Grid2.Rows - 1
                    If Grid2.Cell(inti, 0).Tag = MoRen已有查询bid Then
                        Grid2.Cell(inti, 1).Text = "1"
                    Else
                        Grid2.Cell(inti, 1).Text = ""
                    End If
                Next
            End If
        End If

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The helper then raises Add增加时, which updates the status label.
        bsetlie.Add()
    End Sub

    Private Sub bsetlie_Add增加时() Handles bsetlie.Add增加时
        ToolStripLabel1.Text = "状态：增加"
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim stall As String
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        If TreeView1.SelectedNode.Tag <> "" Then
            ' As with edit, a non-empty return is an error message.
            stall = bsetlie.Del(TreeView1.SelectedNode.Tag)

            If stall <> "" Then MsgBox(stall) : Exit Sub

        End If
    End Sub

    Private Sub Grid2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.Load

    End Sub

End Class
