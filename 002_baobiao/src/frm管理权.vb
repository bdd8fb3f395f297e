' Lets a user maintain, per user, which report systems they may work on and at which levels, for
' the current account set. The whole assignment is one delimited text setting, loaded into bTkong
' and saved back with gllei.W. Grid1 lists the users whose ids appear in that text. Grid2 shows
' the selected user's system/level pairs. Moving between Grid1 rows first writes Grid2 back into
' bTkong for the previous user (bxshang), then loads the new user, so edits stay in memory until
' ToolStripButton2 saves them.
Imports FlexCell
Imports System.Drawing.Color
Imports TongYong.TongYongData
Imports TongYong.Public_Renamed
Imports TongYong.Publicjichu
Imports JiBenXinXi
Imports TextSet
Imports TongYong

Public Class frm管理权
    Dim bgset As New SetGrid.SetGrid
    Dim gllei As New gl.gl(True)
    Dim byhlei As New YongHu("")
    ''' <summary>
    ''' Holds the parsed setting text; ids are user bids, and each id's properties map a system bid
    ''' to its level text.
    ''' </summary>
    Private bTkong As New XML类似("", "|<|>|#|;", "|#>>")
    ''' <summary>
    ''' Tag of the Grid1 row whose properties Grid2 currently shows, used to save them before
    ''' switching rows.
    ''' </summary>
    Dim bxshang As String = ""
    ''' <summary>
    ''' Stays False during Load so RowColChange events raised while the grids are built neither read
    ''' nor write bTkong.
    ''' </summary>
    Dim qd As Boolean = False

    ''' <summary>
    ''' Grid1 gets one locked user-name column; Grid2 gets the system and level columns, which are
    ''' edited only through their cell buttons.
    ''' </summary>
    Private Sub frm管理权_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid1.MultiSelect = False
        Grid1.Rows = 1
        bgset.setGeShi("用户名", "", Grid1, True)
        Grid1.Column(1).Locked = True
        bTkong.GText = gllei.R("用户在报表模板管理中的级别", gllei.gShezhi公设置.G_zhangTao, "zhi5")
        ShowGrid()

        Grid2.Rows = 1
        bgset.setGeShi("可操作体系,可操作级别", "", Grid2, True)
        Grid2.Column(1).CellType = 4
        Grid2.Column(2).CellType = 4
        Grid2.ExtendLastCol = True
        Grid1.ExtendLastCol = True
        bgset.AutoFit自动调整列宽(Grid2)

        Grid2.SelectionMode = 3
        Grid2.LockButton = True
        qd = True
    End Sub

    Private Sub ShowGrid()
        bTkong.GText = gllei.R("用户在报表模板管理中的级别", gllei.gShezhi公设置.G_zhangTao, "zhi5")
        ' One Grid1 row per id in the setting plus the header row, so an empty setting leaves only
        ' the header.
        Grid1.Rows = bTkong.CountId() + 1
        If Grid1.Rows > 1 Then
            bgset.DataToGridcol(byhlei.add增加用户名与id于表中(bTkong.GetKuaiforTab, "bid"), "用户名", "用户名", Grid1, 0, 1, "bid", "1", False)
        End If
    End Sub

    ''' <summary>
    ''' Adds a picked user once, keyed by name; the user has no properties until Grid2 rows are
    ''' filled and written back.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim tdr As DataRow
        Dim ty As YongHu = New YongHu("")
        tdr = ty.tylei.ShowForm("")
        If Not tdr Is Nothing Then
            If tdr("Bid").ToString <> "" Then
                ' A result of 0 means the name is not yet in Grid1, so duplicates are never added.
                If bgset.FindTextForRow(Grid1, "用户名", tdr("Name"), True) = 0 Then
                    Grid1.Rows = Grid1.Rows + 1
                    Grid1.Cell(Grid1.Rows - 1, 1).Text = tdr("name").ToString
                    Grid1.Cell(Grid1.Rows - 1, 1).Tag = tdr("bid").ToString

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flushes the selected user's Grid2 into bTkong first, otherwise unsaved edits for that user
    ''' would be lost from the stored text.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        R写入id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
        gllei.W("用户在报表模板管理中的级别", gllei.gShezhi公设置.G_zhangTao, "zhi5", bTkong.GText)
    End Sub

    ''' <summary>
    ''' Removes the user's properties from bTkong only; the change is persisted by the next save.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Grid1.Selection.FirstRow > 0 Then
            bTkong.del清除指定id(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
            bxshang = ""
            Grid1.Selection.DeleteByRow()
            ' After DeleteByRow the selection moves to another row, so Grid2 is reloaded for that
            ' row and bxshang follows it.
            W显示指定id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
            bxshang = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag
        End If
    End Sub

    Private Sub Grid1_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick

    End Sub

    ''' <summary>
    ''' Column 1 picks a report system; column 2 appends a level, and needs the system chosen first
    ''' because the lookup is filtered by its bid.
    ''' </summary>
    Private Sub Grid2_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid2.ButtonClick
        Select Case e.Col - 1
            Case 0  '可操作体系
                Dim Sel As New SelectGet("公共标记设置", "账套报表体系名称")
                ' Single quotes are doubled so the account set name stays inside the SQL string
                ' literal.
                Sel.Gty.Col(TongYong.TongYongData.sx属性.[Where]) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "'"
                Dim dr As DataRow = Sel.Show(Grid2.Cell(e.Row, e.Col).Text, SelectGet.Get方法.show)
                If Not dr Is Nothing Then
                    If dr.Item("name").ToString <> "" Then
                        ' Refuses a system already chosen on another Grid2 row, keeping one row
                        ' per system.
                        If bgset.FindTextCongFu重复(Grid2, e.Row, e.Col, dr.Item("name").ToString) = 0 Then
                            Grid2.Cell(e.Row, e.Col).Text = dr.Item("name").ToString
                            Grid2.Cell(e.Row, e.Col).Tag = dr.Item("bid").ToString
                        End If
                    End If
                End If
            Case 1  '可操作级别
                ' The row's system bid, taken from column 1's Tag, must be set before a level can
                ' be chosen.
                If Not Grid2.Cell(e.Row, 1).Tag = "" Then
                    Dim Sel As New SelectGet("报表系统表名设置", "")
                    Sel.Gty.Col(TongYong.TongYongData.sx属性.[Where]) = "zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and xitong='" & Replace(Grid2.Cell(e.Row, 1).Tag, "'", "''") & "'"
                    Dim dr As DataRow = Sel.Show(Grid2.Cell(e.Row, e.Col).Text, SelectGet.Get方法.show)
                    If Not dr Is Nothing Then
                        If dr.Item("bianhao").ToString <> "" Then
                            ' Levels accumulate comma-separated: with "A" present, picking "B"
                            ' gives "A,B".
                            If Grid2.Cell(e.Row, e.Col).Text = "" Then
                                Grid2.Cell(e.Row, e.Col).Text = dr.Item("bianhao").ToString
                            Else
                                Grid2.Cell(e.Row, e.Col).Text = Grid2.Cell(e.Row, e.Col).Text & "," & dr.Item("bianhao").ToString
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub
    Private Sub Grid1_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        If qd Then
            ' Saves the row being left before loading the new one; bxshang is empty on the first
            ' change, so nothing is written then.
            R写入id的属性(bxshang)
            If e.Row > 0 Then
                W显示指定id的属性(Grid1.Cell(e.Row, 1).Tag)
            End If
            bxshang = Grid1.Cell(e.Row, 1).Tag
            If Grid1.Selection.FirstRow <= 0 Then
                Grid2.Rows = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces all properties of the id with the Grid2 rows that have a system Tag; rows without
    ''' one are skipped.
    ''' </summary>
    Private Sub R写入id的属性(ByVal id As String)
        If id <> "" Then
            If Grid2.Rows > 1 Then
                bTkong.del清除指定id(id)
                Dim i As Integer
                For i = 1 To Grid2.Rows - 1
                    If Grid2.Cell(i, 1).Tag <> "" Then
                        bTkong.SetOrGet属性(id, Grid2.Cell(i, 1).Tag) = Grid2.Cell(i, 2).Text
                    End If
                Next
            ElseIf id = bxshang Then
                bTkong.del清除指定id(id)
            End If
        End If
    End Sub
    Private Sub W显示指定id的属性(ByVal id As String)
        If id <> "" Then
            ' Resets Grid2 to 19 blank rows, so rows left from the previous user never show under
            ' the new one.
            Grid2.Rows = 20
            Dim i As Integer
            For i = 1 To Grid2.Rows - 1
                Grid2.Cell(i, 1).Text = ""
                Grid2.Cell(i, 2).Text = ""
                Grid2.Cell(i, 1).Tag = ""
            Next
            Dim dt As New DataTable
            dt = bTkong.GetIdFortab指定id返所有属性为表(id)
            If dt.Rows.Count > 0 Then

                Dim dtkong As New DataTable
                dtkong = gllei.GetDataTable("select bid,name from JiBen_GG where zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and biaojiname='账套报表体系名称'")

                If dtkong.Rows.Count > 0 Then
                    ' Adds the system name to each property row by matching its sx value to the
                    ' bid in JiBen_GG, so Grid2 shows names instead of bids.
                    dt = gllei.zuo左连接追加列(dt, "sx", dtkong, "bid", "name", "")
                    bgset.DataToGridcol(dt, "可操作体系,可操作级别", "name,value", Grid2, 0, 1, "sx", "1", False)
                End If
            End If
        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If Grid2.Selection.FirstRow > 0 Then
            ' The row is written before it is removed, so its deletion reaches bTkong only at the
            ' next write-back.
            R写入id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
            Grid2.Row(Grid2.Selection.FirstRow).Delete()
        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub
End Class
