' Edits the per-user permission text of one template and saves it back to the template's database
' row or to and from a file. The permissions live in the bTkong object: loaded from the row's
' "quanxian" column, changed per user id with SetOrGet属性, and written back from Gtext. The grid
' lists one user per row, with the name in column 1 and the user's bid in that cell's Tag. When
' the selection moves, the checkboxes and text boxes are first written into the old selection's
' ids. The new selection's values are then loaded into them. The qd, bxqh, bXXGai and bYongHuGai
' flags control when those writes and the cascading checkbox rules run.
Imports TextSet.XMLfast类似

Public Class frm权限共享
    ''' <summary>
    ''' Holds every user's attributes as one text, keyed by user bid. Gtext gets or replaces the
    ''' whole text, and SetOrGet属性 reads or writes a single attribute of one id.
    ''' </summary>
    Dim bTkong As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    ''' <summary>
    ''' Must be set by the caller before the form loads, because Load looks up the template row with
    ''' it and closes the form if none is found.
    ''' </summary>
    Public MobanID As String
    Dim mblei As New MoBanAndZiBiao
    Dim gllei As New gl.gl(True)
    Dim bgset As New SetGrid.SetGrid


    Dim byhlei As New JiBenXinXi.YongHu("")

    ''' <summary>
    ''' Adds users from the user picker. Users whose name is already in the grid are skipped, so
    ''' picking the same user twice adds only one row.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim srt As String
        Dim jifu As New JiBenXinXi.YongHu("")

        srt = jifu.ShowYongHufrom("", "", "", True)
        Dim adt As New DataTable
        Dim j As Integer

        If srt <> "" Then

            adt = byhlei.GetYongHutabfortext(srt)

            If adt.Rows.Count > 0 Then
                For j = 0 To adt.Rows.Count - 1
                    ' A result of 0 from FindTextForRow is what lets the row be added; the name is
                    ' matched against the "用户名" column.
                    If bgset.FindTextForRow(Grid1, "用户名", adt.Rows(j)("Name"), True) = 0 Then
                        Grid1.Rows = Grid1.Rows + 1
                        Grid1.Cell(Grid1.Rows - 1, 1).Text = adt.Rows(j)("name").ToString
                        Grid1.Cell(Grid1.Rows - 1, 1).Tag = adt.Rows(j)("bid").ToString

                        ' New users start with these three attributes seeded. W显示指定id的属性 treats
                        ' any nonzero value as checked, so "1" shows as checked and "0" as
                        ' unchecked.
                        bTkong.SetOrGet属性(adt.Rows(j)("bid").ToString, "打开权限只读", True) = "0"
                        bTkong.SetOrGet属性(adt.Rows(j)("bid").ToString, "可以建立子表", True) = "1"
                        bTkong.SetOrGet属性(adt.Rows(j)("bid").ToString, "用户公式可存", True) = "1"

                    End If
                Next

            End If

        End If
        Grid1.Locked = True
    End Sub

    ''' <summary>
    ''' Reads the template row and loads its permission text before the grid is built, because
    ''' ShowGrid sizes and fills the grid from bTkong.
    ''' </summary>
    Private Sub frm权限_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Grid1.Cols = 2
        Grid1.Rows = 1

        bxrow = mblei.GetMoBanRow(MobanID, "")

        If bxrow IsNot Nothing Then
            If bxrow("bid").ToString <> "" Then
                bTkong.Gtext = bxrow("quanxian").ToString
            Else
                Me.Close()
            End If
        Else
            Me.Close()
            Exit Sub
        End If

        Grid1.Cell(0, 1).Text = "用户名"
        Me.Text = bxrow("bianhao").ToString & " " & bxrow("name").ToString

        ShowGrid()

        ' Column 0 is hidden and only column 1 (name, with bid in Tag) is shown. Every handler
        ' reads ids from column 1's Tag.
        Grid1.Column(0).Visible = False
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        Grid1.Cols = 2

        Grid1.ExtendLastCol = True
        ' qd is switched on only after the grid is filled. Selection changes made while building
        ' it therefore do not write the checkbox values into any user.
        qd = True
        If Grid1.Rows > 1 Then
            ' Selecting row 1 raises SelChange with qd already True, so the first user's
            ' attributes are shown and remembered in bxShang.
            Grid1.Range(1, 1, 1, 1).SelectCells()
        End If
        Grid1.Column(1).Locked = True
        Grid1.AutoRedraw = True

        Grid1.Refresh()

    End Sub
    ''' <summary>
    ''' Rebuilds the user list from bTkong. There is one header row plus one row per stored id, so
    ''' CountId = 3 gives 4 rows.
    ''' </summary>
    Private Sub ShowGrid()

        Grid1.Rows = bTkong.CountId + 1

        If Grid1.Rows > 1 Then
            ' The id table from GetKuaiforTab is joined with user names by add增加用户名与id于表中, then
            ' written into column 1 with each bid as the cell Tag.
            bgset.DataToGridcol(byhlei.add增加用户名与id于表中(bTkong.GetKuaiforTab(), "bid"), "用户名", "用户名", Grid1, 0, 1, "bid", "1", False)
        End If
    End Sub
    Private Sub Grid1_RowColChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
    End Sub

    ''' <summary>
    ''' Comma-joined bids of the rows selected last, such as "12,15". The next SelChange or save
    ''' writes the form's values into these ids before the form shows another user.
    ''' </summary>
    Private bxShang As String = ""

    ''' <summary>
    ''' Guards Grid1_SelChange. While False, selecting rows neither writes the form into bxShang nor
    ''' loads the new row's values.
    ''' </summary>
    Private qd As Boolean = False

    ''' <summary>
    ''' The template row read at load. Later handlers use its "bid" to open the template and its
    ''' "tiaoJianxiangmu" for default-item selection.
    ''' </summary>
    Private bxrow As DataRow
    ''' <summary>
    ''' True only while W显示指定id的属性 fills the controls. It stops the CheckBox8 and CheckBox11 rules
    ''' from changing other boxes during that load.
    ''' </summary>
    Private bxqh As Boolean = False

    Private bXXGai As Boolean = False '不是用户改变的，所以不改变bYongHuGai的值
    Private bYongHuGai As Boolean = True '是由用户改变的了，所以改变bYongHuGai的值

    ''' <summary>
    ''' Writes every control's value into each id of a comma-joined bid list. It does nothing unless
    ''' a control was changed by the user since the last display, or when the list is empty.
    ''' </summary>
    Private Sub R写入id的属性(ByVal bid As String)

        If bYongHuGai = False Then
            Exit Sub
        End If

        If bid = "" Then Exit Sub

        Dim i As Integer = 0
        Dim j As Integer
        Dim bzdid As String
        ' i is the number of pieces in the list. With "12,15", i is 2, and the loop writes the
        ' same values into id 12 and then id 15.
        i = gllei.ts.ZuShu(bid)
        For j = 1 To i
            bzdid = gllei.ts.QuShu(bid, j)
            bTkong.SetOrGet属性(bzdid, "打开权限只读", False) = Int(CheckBox1.Checked)
            bTkong.SetOrGet属性(bzdid, "数据追踪权", False) = Int(CheckBox4.Checked)
            bTkong.SetOrGet属性(bzdid, "有权追踪所有系统内置表", False) = Int(CheckBox5.Checked)
            bTkong.SetOrGet属性(bzdid, "网页风格浏览权", False) = Int(CheckBox6.Checked)
            bTkong.SetOrGet属性(bzdid, "用户公式可存", False) = Int(CheckBox2.Checked)
            bTkong.SetOrGet属性(bzdid, "标记为未完成权", False) = Int(CheckBox3.Checked)
            bTkong.SetOrGet属性(bzdid, "用户可操作区域", False) = TextBox1.Text
            bTkong.SetOrGet属性(bzdid, "可以建立子表", False) = Int(CheckBox7.Checked)
            bTkong.SetOrGet属性(bzdid, "可以修改本模板格式", False) = Int(CheckBox8.Checked)
            bTkong.SetOrGet属性(bzdid, "有权直接保存模板", False) = Int(CheckBox9.Checked)
            ' "默认保存项" is written only when a single user is selected. A multi-row selection keeps
            ' each user's own default save item.
            If i = 1 Then bTkong.SetOrGet属性(bzdid, "默认保存项", False) = TextBox3.Text
            bTkong.SetOrGet属性(bzdid, "清空子表数据", False) = Int(CheckBox10.Checked)
            bTkong.SetOrGet属性(bzdid, "修改查询", False) = Int(CheckBox11.Checked)
            bTkong.SetOrGet属性(bzdid, "打开查询", False) = Int(CheckBox12.Checked)
        Next
    End Sub
    ''' <summary>
    ''' Loads one id's attributes into the controls. Any value that Val turns into nonzero checks a
    ''' box, so a missing attribute reads as unchecked.
    ''' </summary>
    Private Sub W显示指定id的属性(ByVal id As String)

        If id = "" Then Exit Sub

        ' Clearing bYongHuGai and raising bXXGai here means the change events fired by filling the
        ' controls do not count as user edits. A later write is then skipped unless the user
        ' really changes something.
        Me.bYongHuGai = False
        Me.bXXGai = True

        Me.bxqh = True

        Me.CheckBox1.Checked = Val(bTkong.SetOrGet属性(id, "打开权限只读", True)) <> 0
        Me.CheckBox4.Checked = Val(bTkong.SetOrGet属性(id, "数据追踪权", True)) <> 0
        Me.CheckBox5.Checked = Val(bTkong.SetOrGet属性(id, "有权追踪所有系统内置表", True)) <> 0

        Me.CheckBox6.Checked = Val(bTkong.SetOrGet属性(id, "网页风格浏览权", True)) <> 0

        Me.CheckBox2.Checked = Val(bTkong.SetOrGet属性(id, "用户公式可存", True)) <> 0

        Me.CheckBox3.Checked = Val(bTkong.SetOrGet属性(id, "标记为未完成权", True)) <> 0


        Me.TextBox1.Text = bTkong.SetOrGet属性(id, "用户可操作区域", True)


        Me.CheckBox7.Checked = Val(bTkong.SetOrGet属性(id, "可以建立子表", True)) <> 0
        Me.CheckBox8.Checked = Val(bTkong.SetOrGet属性(id, "可以修改本模板格式", True)) <> 0

        Me.CheckBox9.Checked = Val(bTkong.SetOrGet属性(id, "有权直接保存模板", True)) <> 0

        Me.TextBox3.Text = bTkong.SetOrGet属性(id, "默认保存项", True)

        Me.CheckBox10.Checked = Val(bTkong.SetOrGet属性(id, "清空子表数据", True)) <> 0
        Me.CheckBox11.Checked = Val(bTkong.SetOrGet属性(id, "修改查询", True)) <> 0
        Me.CheckBox12.Checked = Val(bTkong.SetOrGet属性(id, "打开查询", True)) <> 0

        ' bYongHuGai stays False after loading. Only a user edit made after this point sets it
        ' True again.
        Me.bxqh = False
        Me.bXXGai = False
    End Sub
    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    ''' <summary>
    ''' Removes the selected users' ids from bTkong and deletes their rows.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        If Grid1.Selection.FirstRow > 0 Then
            Dim bzybid As String
            bzybid = ""
            ' Joins the Tags of every selected row, so all of those ids are removed in one call.
            For i As Integer = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                If bzybid = "" Then
                    bzybid = Grid1.Cell(i, 1).Tag
                Else
                    bzybid &= "," & Grid1.Cell(i, 1).Tag
                End If
            Next
            bTkong.del清除指定id(bzybid)
            ' bxShang is cleared before the rows go, so the next write cannot target ids that were
            ' just removed.
            bxShang = ""
            ' The grid is unlocked for the row deletion and locked again afterwards.
            Grid1.Locked = False
            Grid1.Selection.DeleteByRow()
            ' Shows whichever row is selected after the deletion, and makes it the target of the
            ' next write.
            Me.W显示指定id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
            bxShang = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag

            Grid1.Locked = True
            Grid1.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Saves the current row's edits into bTkong, then stores the whole permission text in the
    ''' template's "quanxian" column.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Grid1.Selection.FirstRow > 0 Then
            ' Only the first selected row's id is written here, not the full multi-row selection
            ' held in bxShang.
            Me.R写入id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
        End If

        Dim agl As New gl.shuju数据控制
        ' Single quotes in MobanID are doubled so the filter value stays one quoted string.
        agl.Begin("BaoBiaoName ", "bid= '" & Replace(MobanID, "'", "''") & "'")
        If agl.Count > 0 Then
            agl.Row("quanxian") = bTkong.Gtext
            agl.update()
        End If

    End Sub

    ''' <summary>
    ''' Opens the template in a range-picking form and appends the chosen cells to TextBox1 as a
    ''' comma-separated list.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim jfrm As New frm选择范围
        jfrm.Label1.Text = "已设置的单元格：" & Me.TextBox1.Text
        mblei.lie行列名(jfrm.Grid1)
        Dim bzdRT As String = ""
        mblei.Open只打开模板(bxrow("bid").ToString, jfrm.Grid1)
        If bzdRT <> "" Then
            MsgBox(bzdRT, MsgBoxStyle.Information, "提示")
            Exit Sub
        Else
            ' The already chosen range is passed in as gYiXuan so the picker can show it.
            jfrm.gYiXuan = TextBox1.Text
            jfrm.Grid1.Locked = True
            jfrm.ShowDialog()
            If jfrm.gYes <> "" Then
                If TextBox1.Text = "" Then
                    TextBox1.Text = jfrm.gYes
                Else
                    TextBox1.Text &= "," & jfrm.gYes
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking CheckBox8 also checks CheckBox7, CheckBox2, CheckBox3 and CheckBox9 and unchecks
    ''' CheckBox1. While it stays checked, those boxes' handlers set them back if they are changed.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        ' bxqh blocks this cascade while a stored user is being shown, so the stored values appear
        ' as saved.
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox7.Checked = True
            CheckBox1.Checked = False
            CheckBox2.Checked = True
            CheckBox3.Checked = True
            CheckBox9.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps CheckBox9 checked for as long as CheckBox8 is checked.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox9.Checked = True
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.TextBox3.Text = ""
    End Sub


    ''' <summary>
    ''' Appends the default items picked from the template's "tiaoJianxiangmu" to TextBox3,
    ''' separated by commas.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim jfrm As New frm默认项目选择
        jfrm.gTiaoJian = bxrow("tiaoJianxiangmu").ToString
        jfrm.ShowDialog()

        If jfrm.gYes <> "" Then
            If TextBox3.Text = "" Then
                TextBox3.Text = jfrm.gYes
            Else
                TextBox3.Text &= "," & jfrm.gYes
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps CheckBox1 unchecked for as long as CheckBox8 is checked.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox2.Checked = True
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox3.Checked = True
        End If
    End Sub


    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox8.Checked = True And bxqh = False Then
            CheckBox7.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Checking CheckBox11 also checks CheckBox12. CheckBox12's handler keeps it checked for as
    ''' long as CheckBox11 is.
    ''' </summary>
    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox11.Checked = True And bxqh = False Then
            CheckBox12.Checked = True
        End If
    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
        If CheckBox11.Checked = True And bxqh = False Then
            CheckBox12.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' Works like ToolStripButton1_Click but reads users through Show包含账套的名. It also seeds each new
    ''' user's "默认保存项" with "核算主体&amp;" and the name from GetZhuTiName主体名forBid.
    ''' </summary>
    Private Sub 增加并限制主体ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 增加并限制主体ToolStripMenuItem.Click

        Dim jifu As New JiBenXinXi.YongHu("")
        Dim byName As String
        byName = jifu.ShowYongHufrom("", "", "", True)
        Dim atable As New DataTable

        If byName <> "" Then
            atable = byhlei.Show包含账套的名("", byName)

            If atable.Rows.Count > 0 Then
                For j As Integer = 0 To atable.Rows.Count - 1
                    If bgset.FindTextForRow(Grid1, "用户名", atable.Rows(j)("用户名称"), True) = 0 Then
                        Grid1.Rows = Grid1.Rows + 1
                        Grid1.Cell(Grid1.Rows - 1, 1).Text = atable.Rows(j)("用户名称").ToString
                        Grid1.Cell(Grid1.Rows - 1, 1).Tag = atable.Rows(j)("用户bid").ToString
                        bTkong.SetOrGet属性(atable.Rows(j)("用户bid").ToString, "默认保存项", True) = "核算主体&" & byhlei.GetZhuTiName主体名forBid(atable.Rows(j)("用户bid").ToString, atable)
                        bTkong.SetOrGet属性(atable.Rows(j)("用户bid").ToString, "打开权限只读", True) = "0"
                        bTkong.SetOrGet属性(atable.Rows(j)("用户bid").ToString, "可以建立子表", True) = "1"
                        bTkong.SetOrGet属性(atable.Rows(j)("用户bid").ToString, "用户公式可存", True) = "1"

                    End If
                Next
            End If

        End If
        Grid1.Locked = True

    End Sub

    ''' <summary>
    ''' On a new selection, first saves the form into the previous selection, then shows the first
    ''' selected row's values and records the new selection.
    ''' </summary>
    Private Sub Grid1_SelChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.SelChangeEventArgs) Handles Grid1.SelChange
        If qd = True Then
            Me.R写入id的属性(bxShang)
            If Grid1.Selection.FirstRow > 0 Then
                Me.W显示指定id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
                ' For a range of rows, all their bids are joined so the next write applies the
                ' same values to every selected user.
                If Grid1.Selection.FirstRow = Grid1.Selection.LastRow Then
                    bxShang = Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag
                Else
                    bxShang = ""
                    For i As Integer = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                        If bxShang = "" Then
                            bxShang = Grid1.Cell(i, 1).Tag
                        Else
                            bxShang &= "," & Grid1.Cell(i, 1).Tag
                        End If
                    Next

                End If
            Else
                bxShang = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' These handlers only mark a user edit. Without one, R写入id的属性 skips the write.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If bXXGai = False Then
            bYongHuGai = True
        End If
    End Sub

    ''' <summary>
    ''' Exports the permission text to a .gkyh file after saving the current row's edits into it.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        If Me.Grid1.Selection.FirstRow = 0 Then
            MsgBox("没有要保存的内容", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        ' Only the first selected row is written before exporting, as in ToolStripButton3_Click.
        If Me.Grid1.Selection.FirstRow > 0 Then
            Me.R写入id的属性(Grid1.Cell(Grid1.Selection.FirstRow, 1).Tag)
        End If

        If bTkong.Gtext = "" Then
            MsgBox("没有要保存的内容", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim asaveTa As New SaveFileDialog
        asaveTa.Title = "保存分类"
        asaveTa.DefaultExt = "*.gkyh"
        asaveTa.Filter = "分类文件|*.gkyh"
        If asaveTa.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim btext As String

            btext = bTkong.Gtext
            ' Dir returns an empty string when the path does not exist, and in that case an empty
            ' file is created first.
            If Dir(asaveTa.FileName, FileAttribute.Directory) = "" Then
                Dim simage As IO.FileStream
                simage = IO.File.Create(asaveTa.FileName)
                simage.Close()
                simage.Dispose()
            End If

            ' The second argument False overwrites the file instead of appending. WriteLine also
            ' adds a line break after the text.
            Dim switch As New IO.StreamWriter(asaveTa.FileName, False)
            switch.WriteLine(btext)
            switch.Close()
            switch.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Imports a .gkyh file and replaces the whole permission text and user list. The user is asked
    ''' first if the grid already has users.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        If Grid1.Rows > 1 Then
            If MsgBox("导入操作将会覆盖现有设置中的用户列表，是否继续？", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Dim aopenFil As New OpenFileDialog
        aopenFil.Filter = "分类文件|*.gkyh"
        If aopenFil.ShowDialog = Windows.Forms.DialogResult.OK Then
            If aopenFil.FileName <> "" Then
                If Dir(aopenFil.FileName, FileAttribute.Directory) = "" Then
                    MsgBox("无指定文件", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                Dim atext As String
                Dim btext As String = ""
                Dim afile As New IO.StreamReader(aopenFil.FileName)
                atext = ""
                ' Reads the file line by line until ReadLine returns Nothing, joining the lines
                ' with no separator. The line break added on export is therefore dropped.
                While (atext IsNot Nothing)

                    atext = afile.ReadLine()
                    If atext IsNot Nothing Then
                        btext &= atext

                    End If
                End While
                afile.Close()
                afile.Dispose()

                If btext = "" Then
                    MsgBox("打开的文件没有内容", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                ' Replacing Gtext discards every current setting. The grid is then rebuilt from
                ' the imported ids.
                Me.bTkong.Gtext = btext

                ' qd is turned off while the grid is rebuilt and row 1 is selected, so those
                ' selection changes do not write or load any user's values.
                qd = False
                ShowGrid()
                If Grid1.Rows > 1 Then
                    Me.Grid1.Range(1, 1, 1, 1).SelectCells()
                End If
                qd = True
            End If
        End If

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
