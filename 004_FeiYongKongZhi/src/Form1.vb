''' <summary>
''' Edits the year-start plan (年初计划) budget for the current account set, subject and year as grid
''' rows, each pairing a control unit and a management account with an amount and a note, above a
''' locked total row. On load, the stored plan rows are left-joined to the cost management account
''' list to get account names and are copied into the grid. Unit and account cells are then filled
''' by typing, which Grid1_CellChange resolves, or by the lookup forms that Grid1_ButtonClick opens.
''' A resolved cell keeps the record id in Tag and the code or name in Text, and saving and
''' totalling read the Tags. The bqd flag stays False until load finishes and while handlers write
''' cells, so CellChange skips writes made by code.
''' </summary>
Public Class Form1
    Dim gllei As New gl.gl(True)
    Dim bgset As New SetGrid.SetGrid

    ''' <summary>
    ''' Department lookup, rebuilt in Form1_Load with a filter on the current account set and
    ''' subject; it resolves control unit codes to rows holding bid, Bh and name.
    ''' </summary>
    Dim bdw As New TongYong.TongYongData("")
    Dim bqd As Boolean
    ''' <summary>
    ''' Cost management account lookup, rebuilt in Form1_Load and limited to tag records named
    ''' 成本管理账户; its rows supply Bianhao and Name.
    ''' </summary>
    Dim bcb As New TongYong.TongYongData("")

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. a'b becomes a''b.
    ''' </summary>
    Private Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Saves by replacement: marks every stored plan row for this set, subject and year, inserts
    ''' the current grid rows, then deletes the marked rows.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim i As Integer = 0
        Dim td(4) As Integer
        Dim dta1 As New SqlClient.SqlDataAdapter("select * from FeiYongKongzhi_JiHuaAndShiyong where zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and zztid ='" & SqlText(gllei.gShezhi公设置.G_ZhuTi) & "' and Leixing='年初计划' and nian='" & SqlText(gllei.gShezhi公设置.G_nian) & "'", gllei.GConn)
        Dim cb1 As New SqlClient.SqlCommandBuilder(dta1)
        Dim dt1 As New DataTable
        dta1.Fill(dt1)
        ' Flagging the old rows instead of deleting them now means that, if Update throws, the
        ' later delete never runs.
        If dt1.Rows.Count > 0 Then
            For i = 0 To dt1.Rows.Count - 1
                dt1.Rows(i).Item("delCheck") = "1"
            Next
        End If
        td(1) = bgset.GetColindex("控制单位编号", Grid1, 0)
        td(2) = bgset.GetColindex("预算金额", Grid1, 0)
        td(3) = bgset.GetColindex("备注", Grid1, 0)
        td(4) = bgset.GetColindex("管理账户", Grid1, 0)
        Dim rowNow As DateTime = gllei.GetTime()
        Dim a1 As Integer = 0
        Dim row1 As DataRow
        ' Only rows whose unit and account Tags are both set are saved, so half-filled or
        ' typed-but-unresolved rows are dropped.
        For i = 1 To Grid1.Rows - 1
            If Grid1.Cell(i, td(1)).Tag <> "" And Grid1.Cell(i, td(4)).Tag <> "" Then
                row1 = dt1.NewRow
                row1.Item("Zhangtao") = gllei.gShezhi公设置.G_zhangTao
                row1.Item("Zztid") = gllei.gShezhi公设置.G_ZhuTi
                ' Bianhao and name reuse this generated id, so all three columns of a new row
                ' match.
                row1.Item("Bid") = gllei.ts.GetRnd生成随机字符(DateTime.Now, 6, "0", Trim(i.ToString))
                row1.Item("Bianhao") = row1.Item("Bid")
                row1.Item("name") = row1.Item("Bid")
                row1.Item("Leixing") = "年初计划"
                row1.Item("Nian") = gllei.gShezhi公设置.G_nian
                row1.Item("yue") = "0"

                ' Val turns a blank or non-numeric amount into 0 instead of failing.
                row1.Item("jihuajine") = Val(Grid1.Cell(i, td(2)).Text)

                row1.Item("danwei") = Grid1.Cell(i, td(1)).Tag
                If Grid1.Cell(i, td(3)).Text <> "" Then row1.Item("beizhu") = Grid1.Cell(i, td(3)).Text
                row1.Item("zhanghu") = Grid1.Cell(i, td(4)).Tag
                ' One timestamp, taken before the loop, is shared by every row of this save.
                row1.Item("riqi") = rowNow
                row1.Item("zhidanren") = gllei.gShezhi公设置.G_yonghu
                ' The grid row number is stored as the order that load sorts by.
                row1.Item("shunxu") = i

                dt1.Rows.Add(row1)
                a1 = a1 + 1
            End If
        Next
        ' Writes the delCheck flags on the old rows and inserts the new ones, using commands built
        ' by the SqlCommandBuilder from the select above.
        dta1.Update(dt1)
        ' Removes the rows flagged before the insert, leaving only this save's rows.
        gllei.SQLdel("delete FeiYongKongzhi_JiHuaAndShiyong where  zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and zztid ='" & SqlText(gllei.gShezhi公设置.G_ZhuTi) & "' and Leixing='年初计划' and delCheck='1'")
        MsgBox("保存成功" & a1.ToString & "行。", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both lookups must be configured before any cell edit or button click uses them.
        bdw = New TongYong.TongYongData(bdw.GetTab("部门设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bdw.Col(TongYong.TongYongData.sx属性.shuxing) = "Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and zhuti='" & gllei.gShezhi公设置.G_ZhuTi & "' "
        bdw.Col(TongYong.TongYongData.sx属性.表) = gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", "部门", "zhi1")
        bcb = New TongYong.TongYongData(bdw.GetTab("公共标记设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bcb.Col(TongYong.TongYongData.sx属性.shuxing) = "Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and biaojiname='成本管理账户'"
        Dim dt1 As DataTable
        Dim dt2 As DataTable
        Grid1.Cols = 7
        ' Grid1 has 7 columns: column 0 plus the five named columns here, with one to spare.
        bgset.setGeShi("控制单位编号,单位名称,预算金额,管理账户,备注", "", Grid1, True)
        bgset.Celltype("控制单位编号", Grid1) = FlexCell.CellTypeEnum.Button
        bgset.Celltype("管理账户", Grid1) = FlexCell.CellTypeEnum.Button
        bgset.ColumnMask("预算金额", Grid1) = FlexCell.MaskEnum.Numeric
        bgset.DecimalLength小数位数("预算金额", Grid1, 0) = 2
        Grid1.FrozenBottomRows = 1
        dt2 = New DataTable
        ' Only rows without a delete mark are loaded, in saved order.
        dt2 = gllei.GetDataTable("select * from JiHuaAndShiyong_DanWei where Zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and zztid='" & SqlText(gllei.gShezhi公设置.G_ZhuTi) & "' and Leixing='年初计划' and nian='" & SqlText(gllei.gShezhi公设置.G_nian) & "' and delCheck is null order by shunxu")
        dt1 = New DataTable
        dt1 = gllei.GetDataTable("select * from JiBen_GG where   Zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and zztid='" & SqlText(gllei.gShezhi公设置.G_ZhuTi) & "' and biaojiname='成本管理账户'")
        If dt2.Rows.Count > 0 Then
            Dim b1 As gl.gl.LianJieBiao联接表结构
            Dim b2 As gl.gl.LianJieBiao联接表结构
            b1.tab = dt2
            b1.LianJieCol联接列 = "zhanghu"
            b1.SelectCol返回文本列 = "dwbh,dwname,jihuajine,beizhu,danwei"
            b2.tab = dt1
            b2.LianJieCol联接列 = "Bianhao"
            b2.SelectCol返回文本列 = "Name"
            b2.SelectAsCol返回列别名 = "zhname"
            ' A left join keeps every plan row even when its zhanghu matches no account; the
            ' account name comes back as zhname.
            dt2 = gllei.LJ_OUTERJoin联接(b1, b2, gl.gl.连接方式.左联接)

            ' Rows are the data plus 200: with 3 plan rows there are 203, i.e. header row 0, rows
            ' 1 to 3 for data, 198 blank rows and the total at 202.
            Grid1.Rows = dt2.Rows.Count + 200
            ' The unit and account columns take the codes and names as Text, while danwei and
            ' zhanghu are paired with the same columns for the Tags that saving reads.
            bgset.DataToGridcol(dt2, "控制单位编号,单位名称,预算金额,备注,管理账户", "dwbh,dwname,jihuajine,beizhu,zhname", Grid1, 0, 1, "danwei,zhanghu", "控制单位编号,管理账户", False)
            sum()
        Else
            ' With no saved rows, 201 gives header row 0, 199 blank rows and the total row at 200.
            Grid1.Rows = 201
        End If

        Grid1.FrozenBottomRows = 1
        ' The last row is the total row: labelled, locked and coloured here and filled by sum().
        bgset.Rang合并(Grid1, Grid1.Rows - 1, 1, Grid1.Rows - 1, 2) = "合计"
        Grid1.Row(Grid1.Rows - 1).Locked = True
        bgset.BackColor(Grid1.Rows - 1, Grid1) = Color.Aquamarine
        bgset.ColLocked("单位名称", Grid1, False)
        bqd = True
    End Sub

    ''' <summary>
    ''' Opens the unit or account picker for a button cell; bqd is cleared so the cell writes below
    ''' do not run the CellChange logic.
    ''' </summary>
    Private Sub Grid1_ButtonClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        bqd = False
        If e.Row > 0 Then
            Dim i1 As Integer = bgset.GetColindex("控制单位编号", Grid1, 0)
            Dim i2 As Integer = bgset.GetColindex("管理账户", Grid1, 0)
            If e.Col = bgset.GetColindex("控制单位编号", Grid1, 0) Then
                Dim r1 As DataRow = bdw.ShowForm(Grid1.Cell(e.Row, e.Col).Text)
                If r1 IsNot Nothing Then

                    ' A nonzero result is the row that already has this unit code and the row's
                    ' current account text, and the choice is rejected.
                    Dim a1 As Integer = bgset.FindTextCongFu重复(Grid1, e.Row, i1.ToString & "," & i2.ToString, r1.Item("Bh").ToString & "," & Grid1.Cell(e.Row, i2).Text)
                    If a1 = 0 Then
                        Grid1.Cell(e.Row, e.Col).Tag = r1.Item("bid").ToString
                        Grid1.Cell(e.Row, e.Col).Text = r1.Item("Bh").ToString
                        Grid1.Cell(e.Row, bgset.GetColindex("单位名称", Grid1, 0)).Text = r1.Item("name").ToString

                    Else
                        MsgBox("第" & a1.ToString & "行已有相同单位及管理账户！")
                    End If
                End If
            End If
            If e.Col = bgset.GetColindex("管理账户", Grid1, 0) Then
                ' Unlike typed entry, picking an account does not require the unit to be resolved
                ' first.
                Dim r2 As DataRow = bcb.ShowForm(Grid1.Cell(e.Row, e.Col).Text)
                If r2 IsNot Nothing Then
                    Dim a1 As Integer = bgset.FindTextCongFu重复(Grid1, e.Row, bgset.GetColindex("控制单位编号", Grid1, 0).ToString & "," & i2.ToString, Grid1.Cell(e.Row, i1).Text & "," & r2.Item("Name").ToString)
                    If a1 = 0 Then
                        Grid1.Cell(e.Row, e.Col).Tag = r2.Item("Bianhao").ToString
                        Grid1.Cell(e.Row, e.Col).Text = r2.Item("Name").ToString
                    Else
                        MsgBox("第" & a1.ToString & "行已有相同单位及管理账户！")
                    End If

                End If
            End If
        End If
        bqd = True
    End Sub

    ''' <summary>
    ''' Resolves typed unit codes and account names against the lookups, keeping Tag and Text in
    ''' step, and clears what cannot be resolved.
    ''' </summary>
    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If bqd = True Then
            bqd = False
            ' Blanking the unit code empties the whole row, including both Tags, so the row is
            ' neither saved nor totalled.
            If Grid1.Cell(e.Row, bgset.GetColindex("控制单位编号", Grid1, 0)).Text = "" Then
                bgset.claa清除指定行的内容(Grid1, e.Row, "")
                Grid1.Cell(e.Row, e.Col).Tag() = ""
                Grid1.Cell(e.Row, bgset.GetColindex("管理账户", Grid1, 0)).Tag() = ""
            Else
                Dim i1 As Integer = bgset.GetColindex("控制单位编号", Grid1, 0)
                Dim i2 As Integer = bgset.GetColindex("管理账户", Grid1, 0)
                If bgset.GetColindex("控制单位编号", Grid1, 0) = e.Col Then
                    Dim row1 As DataRow = bdw.FindTextToRow(Grid1.Cell(e.Row, e.Col).Text)
                    If row1 IsNot Nothing Then
                        Grid1.Cell(e.Row, e.Col).Tag() = row1.Item("bid").ToString
                        Grid1.Cell(e.Row, e.Col).Text() = row1.Item("Bh").ToString
                        Grid1.Cell(e.Row, bgset.GetColindex("单位名称", Grid1, 0)).Text() = row1.Item("name").ToString
                        ' A new unit clears the account, so the duplicate check below compares
                        ' against rows with the same unit and an empty account.
                        Grid1.Cell(e.Row, bgset.GetColindex("管理账户", Grid1, 0)).Tag() = ""
                        Grid1.Cell(e.Row, bgset.GetColindex("管理账户", Grid1, 0)).Text() = ""
                        If bgset.FindTextCongFu重复(Grid1, e.Row, i1.ToString & "," & i2.ToString, row1.Item("Bh").ToString & "," & Grid1.Cell(e.Row, i2).Text) > 0 Then
                            bgset.claa清除指定行的内容(Grid1, e.Row, "")
                            Grid1.Cell(e.Row, e.Col).Tag() = ""
                        End If

                    Else
                        ' An unknown unit code empties the row instead of leaving text without an
                        ' id.
                        bgset.claa清除指定行的内容(Grid1, e.Row, "")
                        Grid1.Cell(e.Row, e.Col).Tag() = ""
                    End If
                End If
                If bgset.GetColindex("管理账户", Grid1, 0) = e.Col Then
                    If Grid1.Cell(e.Row, bgset.GetColindex("控制单位编号", Grid1, 0)).Tag <> "" Then
                        Dim row1 As DataRow = bcb.FindTextToRow(Grid1.Cell(e.Row, e.Col).Text)
                        If row1 IsNot Nothing Then
                            Dim a1 As Integer = bgset.FindTextCongFu重复(Grid1, e.Row, bgset.GetColindex("控制单位编号", Grid1, 0).ToString & "," & i2.ToString, Grid1.Cell(e.Row, i1).Text & "," & row1.Item("Name").ToString)
                            If a1 = 0 Then
                                Grid1.Cell(e.Row, e.Col).Tag() = row1.Item("Bianhao").ToString
                                Grid1.Cell(e.Row, e.Col).Text() = row1.Item("Name").ToString
                            Else
                                Grid1.Cell(e.Row, e.Col).Tag() = ""
                                Grid1.Cell(e.Row, e.Col).Text() = ""
                                MsgBox("第" & a1.ToString & "行已有相同单位及管理账户！")
                            End If
                        Else
                            Grid1.Cell(e.Row, e.Col).Tag() = ""
                            Grid1.Cell(e.Row, e.Col).Text() = ""
                        End If
                    End If
                    ' Blank account text also drops its id, so the row is no longer saved.
                    If Trim(Grid1.Cell(e.Row, e.Col).Text) = "" Then Grid1.Cell(e.Row, e.Col).Tag() = ""
                End If
            End If

            ' The total depends on amounts and on which rows have a unit, so amount and unit edits
            ' recompute it.
            If e.Col = bgset.GetColindex("预算金额", Grid1, 0) Or e.Col = bgset.GetColindex("控制单位编号", Grid1, 0) Then
                sum()
            End If
            bqd = True
        End If
    End Sub

    ''' <summary>
    ''' Adds the amounts of rows whose unit Tag is set: amounts 100 and 250.5 on unit rows plus 40
    ''' on a row with no unit give 350.5, written to the last row.
    ''' </summary>
    Private Sub sum()
        Dim il1(2) As Integer
        il1(1) = bgset.GetColindex("控制单位编号", Grid1, 0)
        il1(2) = bgset.GetColindex("预算金额", Grid1, 0)
        Dim dbl1 As Double
        For i As Integer = 1 To Grid1.Rows - 1
            If Grid1.Cell(i, il1(1)).Tag <> "" Then
                dbl1 = dbl1 + Val(Grid1.Cell(i, il1(2)).Text)
            End If
        Next
        Grid1.Cell(Grid1.Rows - 1, bgset.GetColindex("预算金额", Grid1, 0)).Text = dbl1.ToString
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    ''' <summary>
    ''' Fits the grid to the client area, less the toolbar height.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Grid1.Size = Me.ClientSize
        Grid1.Height = Grid1.Height - ToolStrip1.Height
    End Sub
End Class
