' A template editor: the user picks a template record in a dialog, and the form fetches that
' record's .flx grid file into a Temps folder under the startup path. It loads the file into Grid1
' and into the grid on the properties popup, and reads the keyword rows of the template's rule.
' Cells that are empty or carry a Tag become combo boxes listing keyword names, and picking a name
' stores that keyword's Bid in the cell Tag. The bqd flag keeps the change and selection handlers
' inert while grids are being filled. Save writes the grid back to the same temp path and uploads
' it under the record's fileid, while preview only saves locally and opens a preview dialog.
Imports SetGrid
Imports TongYong

Public Class frm模板设置

    Private bjlgridFile As String '记录格式文件的信息
    Dim bgset As New SetGrid.SetGrid
    Private bfrmsx As New Frm模板设置属性 ''---弹出框
    Private gllei As New gl.gl(True)
    ''' <summary>
    ''' Guard flag: while False, CellChange and RowColChange do nothing, so programmatic grid
    ''' filling is not treated as user editing.
    ''' </summary>
    Private bqd As Boolean
    Private bjlr As Integer
    Private bjlc As Integer
    Private bMoBanhao As String = "" ''模板编号
    ''' <summary>
    ''' Wrapper over the template mapping table; GetRowForBid finds a template by its number, and
    ''' Load restricts it by account and subject.
    ''' </summary>
    Private mobanlei As New TongYong.TongYongData("保存模板对应关系表")
    ''' <summary>
    ''' Keyword rows (columns name and Bid) of the current rule, feeding the combo dropdown and the
    ''' name-to-Bid lookup in CellChange.
    ''' </summary>
    Private BGuanJiantab As New DataTable ''在模板设置时的值

    '--初始化模板表头
    Private Bguize As String = ""

    ''' <summary>
    ''' Every failure path clears bMoBanhao and shrinks Grid1 to 1x1, so save and preview then
    ''' refuse with their "nothing to save" message.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '----打开服设置的格式文件
        Dim baoCun As gl.easyFileSave
        Dim s As String

        '--提示是否要保存已经打开的文件
        If bMoBanhao <> "" Then
            If MsgBox("正在编辑一个表，是否保存后再进行操作？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
                ' Calling the save handler directly reuses its checks and messages, and the
                ' template switch goes ahead whether or not that save succeeds.
                ToolStripButton2_Click(sender, e)
            End If
        End If


        Using frmOpen As New frm对应表
        frmOpen.ShowDialog()
        If frmOpen.G_OpenBH <> "" Then

            Bguize = ""
            ' Clearing first matters when the new template has no rule: the table stays empty
            ' instead of keeping the previous template's keywords.
            BGuanJiantab.Clear()
            bMoBanhao = frmOpen.G_OpenBH
            Dim bkey = bMoBanhao
            Dim brow As DataRow = mobanlei.GetRowForBid(bkey)
            If brow Is Nothing Then
                MsgBox("没有可以打开的模板，可能已不存在，请刷新", MsgBoxStyle.Exclamation, "提示")
                bMoBanhao = "" ''不修改任何东西
                Grid1.Rows = 1
                Grid1.Cols = 1
                Exit Sub
            End If
            Dim fileid As String = brow("fileid").ToString
            Bguize = brow("guizi").ToString
            If Bguize <> "" Then
                ' Quotes are doubled so a rule name containing an apostrophe stays one SQL string
                ' literal.
                BGuanJiantab = gllei.GetDataTable("select * from Guize_Key where guizename='" & Bguize.Replace("'", "''") & "'")
            End If

            baoCun = New gl.easyFileSave
            If fileid <> "" Then ''取bid
                ' The temp path is Bianhao, a space, filename and ".flx"; save and preview rebuild
                ' the same expression, so all copies must stay identical.
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Temps")
                s = baoCun.UpdateFile(fileid, Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx")

                ' UpdateFile reports failure as a non-empty message string; an empty string means
                ' the file is ready at the temp path.
                If s <> "" Then
                    bMoBanhao = ""
                    Grid1.Rows = 1
                    Grid1.Cols = 1
                    MsgBox(s, MsgBoxStyle.Exclamation, "提示")
                    Exit Sub
                End If

                ' Handlers are switched off while both grids load and cell types are set, then
                ' re-enabled.
                bqd = False
                Grid1.OpenFile(Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx")
                bfrmsx.Gbfrm关联.Grid1.OpenFile(Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx")
                Grid格式()


                bqd = True
            Else
                MsgBox("没有格式文件，无效打开", MsgBoxStyle.Exclamation, "提示")
                Grid1.Rows = 1
                Grid1.Cols = 1
                bMoBanhao = "" ''不修改任何东西
                Exit Sub
            End If
            Me.Text = brow("filename").ToString
            Dim sz As New gl.kongjianCaozuo
            ' The combo is enabled only long enough to select the template's rule, then locked so
            ' the rule cannot be changed for an opened template.
            bfrmsx.ComboBox1.Enabled = True
            sz.SetCombobox(bfrmsx.ComboBox1, brow("guizi").ToString)
            bfrmsx.ComboBox1.Enabled = False
        End If
        End Using

    End Sub

    ''' <summary>
    ''' Saves the grid to the temp file, then uploads it under the record's existing fileid; an
    ''' empty return from saveAddOrEditFile means success.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        '---- 当前打开的是哪一个 需要标记
        '----保存设置的格式文件
        If bMoBanhao = "" Then
            MsgBox(" 没有可以保存的项目", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        Dim bkey = bMoBanhao
        Dim brow As DataRow = mobanlei.GetRowForBid(bkey)
        If brow Is Nothing Then
            MsgBox("没有可以保存的模板，可能已不存在，请刷新", MsgBoxStyle.Exclamation, "提示")
            bMoBanhao = "" ''不修改任何东西
            Grid1.Rows = 1
            Grid1.Cols = 1
            Exit Sub
        End If

        ' Every cell is saved as TextBox; Grid格式 puts the ComboBox cells back once the save
        ' attempt ends.
        For i As Integer = 1 To Grid1.Rows - 1
            For j As Integer = 1 To Grid1.Cols - 1
                Grid1.Cell(i, j).CellType = FlexCell.CellTypeEnum.TextBox
            Next
        Next

        ' If SaveFile returns False, nothing is uploaded and no message appears, but Grid格式 below
        ' still restores the cell types.
        If Grid1.SaveFile(Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx") Then
            Grid1.Range(1, 1, 1, 1)
            Dim baoCun As New gl.easyFileSave
            Dim s As String

            s = baoCun.saveAddOrEditFile(Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx", brow("fileid").ToString, "", "", "", True)
            If s = "" Then
                MsgBox("保存成功", MsgBoxStyle.Information, "提示")
            Else
                MsgBox(s, MsgBoxStyle.Information, "提示")
            End If
        End If
        Grid格式()

    End Sub

    ''' <summary>
    ''' Rule for cell types: a cell that is empty or keyword-bound (non-empty Tag) becomes a
    ''' ComboBox, and any other text cell becomes a TextBox. For example, a cell reading "合计" with
    ''' no Tag stays text, while an empty cell offers the keyword list. Row 0 and column 0 are
    ''' skipped.
    ''' </summary>
    Private Sub Grid格式()
        For i = 1 To Grid1.Rows - 1
            For j = 1 To Grid1.Cols - 1
                If Grid1.Cell(i, j).Text = "" Or Grid1.Cell(i, j).Tag <> "" Then
                    Grid1.Cell(i, j).CellType = FlexCell.CellTypeEnum.ComboBox
                Else
                    Grid1.Cell(i, j).CellType = FlexCell.CellTypeEnum.TextBox
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Labels the popup grid's property rows, shows it as an owned window, turns "&amp;%"-prefixed
    ''' cell text into Tags, and sets the template filter.
    ''' </summary>
    Private Sub frm设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bfrmsx.Grid1.Cols = 3

        bfrmsx.Grid1.Cell(1, 1).Text = "保存的数据库列"
        bfrmsx.Grid1.Cell(2, 1).Text = "Celltype"
        bfrmsx.Grid1.Cell(3, 1).Text = "选择项目"
        bfrmsx.Grid1.Cell(4, 1).Text = "得到的项目列"
        bfrmsx.Grid1.Cell(5, 1).Text = "Grid.Tag赋值"
        bfrmsx.Grid1.Cell(6, 1).Text = "关联行与列"
        bfrmsx.Grid1.Cell(7, 1).Text = "关联行与列取值Text"
        bfrmsx.Grid1.Cell(8, 1).Text = "关联行与列取值tag"
        bfrmsx.Grid1.Cell(9, 1).Text = "保存时的取值属性"



        bfrmsx.Owner = Me
        bfrmsx.Show()

        For i = 1 To Grid1.Rows - 1
            For j = 1 To Grid1.Cols - 1
                If Grid1.Cell(i, j).Text <> "" Then
                    ' Example: text "&%abc" gets Tag "abc", and the text itself is left unchanged.
                    If Strings.Left(Grid1.Cell(i, j).Text, 2) = "&%" Then
                        Grid1.Cell(i, j).Tag = Mid(Grid1.Cell(i, j).Text, 3)
                    End If
                End If
            Next
        Next
        Grid1.Range(1, 1, 1, 1)
        ' Filter in SQL precedence (AND before OR): templates with no account and no subject, or
        ' with the current account and no subject, or with both the current account and the
        ' current subject.
        mobanlei.Col(TongYong.TongYongData.sx属性.员工) = "  Zhangtao is null and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao.Replace("'", "''") & "'" & _
                                                          " and Zhuti is null" & _
                                                         " or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao.Replace("'", "''") & "'" & _
                                                         " and  Zhuti ='" & gllei.gShezhi公设置.G_ZhuTi.Replace("'", "''") & "'"

        ' Handlers are enabled only after setup, and the unused row and column markers start at 0.
        bqd = True
        bjlr = 0
        bjlc = 0

    End Sub

    ''' <summary>
    ''' For combo cells: empty text unbinds the Tag, and a known keyword name stores its Bid. Any
    ''' other text clears both Text and Tag, so only listed keywords survive.
    ''' </summary>
    Private Sub Grid1_CellChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If bqd Then
            '--当改变时，恢复成无项目赋值
            If Grid1.Cell(e.Row, e.Col).CellType = FlexCell.CellTypeEnum.ComboBox Then
                If Grid1.Cell(e.Row, e.Col).Text = "" Then
                    Grid1.Cell(e.Row, e.Col).Tag = ""
                Else '---去判断有没有
                    Dim bid As String = gllei.FindTabGetColtext(BGuanJiantab, "name", Grid1.Cell(e.Row, e.Col).Text, "Bid")
                    If bid <> "" Then
                        Grid1.Cell(e.Row, e.Col).Tag = bid
                    Else
                        Grid1.Cell(e.Row, e.Col).Tag = ""
                        Grid1.Cell(e.Row, e.Col).Text = ""
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every drop-down, so keywords loaded by the last open show up at once;
    ''' the leading blank entry lets the user unbind a cell.
    ''' </summary>
    Private Sub Grid1_ComboDropDown(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ComboDropDownEventArgs) Handles Grid1.ComboDropDown
        Grid1.ComboBox(0).Items.Clear()
        Grid1.ComboBox(0).Items.Add("")
        If Bguize <> "" Then
            If BGuanJiantab.Rows.Count > 0 Then
                For i = 1 To BGuanJiantab.Rows.Count
                    Grid1.ComboBox(0).Items.Add(BGuanJiantab.Rows(i - 1).Item("name").ToString)
                Next
            End If
        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Grid1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Move

    End Sub

    ''' <summary>
    ''' Fills the properties popup for the newly selected cell; bqd is dropped meanwhile so writes
    ''' made during this work do not re-enter the handlers.
    ''' </summary>
    Private Sub Grid1_RowColChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange

        If bqd Then
            bqd = False
            '---- 取值属性
            If Grid1.Cell(e.Row, e.Col).Tag = "" Then
                ' An unbound cell shows only its literal text as a single "Text" row.
                bfrmsx.Grid1.Rows = 2
                bfrmsx.Grid1.Cell(1, 1).Text = "Text"
                bfrmsx.Grid1.Cell(1, 2).Text = Grid1.Cell(e.Row, e.Col).Text
            Else
                If bfrmsx.CheckBox1.Checked Then
                    Dim clasSXdu As New clas属性读写(Bguize)

                    Dim brsx As DataRow = clasSXdu.SXty.GetRowForBid(Grid1.Cell(e.Row, e.Col).Tag)
                    If Not brsx Is Nothing Then
                        Dim n As Integer
                        Dim btexing As String = brsx("texing").ToString
                        ' The texing value selects the property layout 1 to 4; any other value
                        ' leaves n at 0.
                        If btexing = "文本" Then
                            n = 1
                        ElseIf btexing = "日期" Then
                            n = 2
                        ElseIf btexing = "数学" Then
                            n = 3
                        ElseIf btexing = "编号" Then
                            n = 4
                        End If
                        clasSXdu.WShuXingName(bfrmsx.Grid1, n)
                        ' The default property writes the stored shuxing value into the popup
                        ' grid.
                        clasSXdu(bfrmsx.Grid1) = brsx("shuxing").ToString

                    End If
                End If
            End If
            bqd = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the keyword definition dialog modally; BGuanJiantab is not reloaded afterwards, so new
    ''' keywords appear only after reopening a template.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim abc As New Frmgj关键字定义
        abc.ShowDialog()
    End Sub

    ''' <summary>
    ''' Preview saves to the same temp path without switching cell types and without uploading, then
    ''' passes the path, template number and "月度计划" to the preview dialog.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        '----当前打开的是哪一个 需要标记
        Dim wenjianLJ As String
        '----保存设置的格式文件
        If bMoBanhao = "" Then
            MsgBox(" 没有可以保存的项目", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        Dim bkey = bMoBanhao
        Dim brow As DataRow = mobanlei.GetRowForBid(bkey)
        If brow Is Nothing Then
            MsgBox("没有可以预览的模板，可能已不存在，请刷新", MsgBoxStyle.Exclamation, "提示")
            bMoBanhao = "" ''不修改任何东西
            Grid1.Rows = 1
            Grid1.Cols = 1
            Exit Sub
        End If

        wenjianLJ = Application.StartupPath & "\Temps\" & brow("Bianhao").ToString & " " & brow("filename").ToString & ".flx"


        If Grid1.SaveFile(wenjianLJ) Then
            Grid1.Range(1, 1, 1, 1)
            Dim baoCun As New frm预览(wenjianLJ, bMoBanhao, "月度计划")
            baoCun.ShowDialog()
        Else
            MsgBox("没有成功保存", MsgBoxStyle.Information, "提示")
        End If
    End Sub
End Class
