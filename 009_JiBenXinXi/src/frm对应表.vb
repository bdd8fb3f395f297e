' Maintains the records of the "保存模板对应关系表" table, each linking a number, a name, a table name
' picked from datatab and an uploaded grid file that gl.easyFileSave stores and the row references
' through fileid. Load fills the tree and the table list. Button7 switches to add mode, Button5
' loads the selected record into edit mode, and Button8 saves according to the mode shown in
' Label6 and the scope chosen by the radio buttons. The bty current row (Gbrow) and bxjlbh carry
' the record between these handlers. Button3 puts the selected node's Tag in G_OpenBH and closes,
' so the caller can read it afterwards.
Imports System.Windows.Forms
Imports System.IO
Public Class frm对应表
    ''' <summary>
    ''' Replaced in Load by an instance bound to the mapping table; its current row is what Button5
    ''' fills and Button8 writes.
    ''' </summary>
    Dim bty As New TongYong.TongYongData()
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Tag of the record loaded by Button5; the edit path of Button8 refuses to save while it is
    ''' empty, and the add path clears it.
    ''' </summary>
    Dim bxjlbh As String
    Dim frmimg As New fuzhudll.Frm图片()
    ''' <summary>
    ''' Stays empty unless Button3 closed the form with a node selected.
    ''' </summary>
    Public G_OpenBH As String = ""
    Private Sub frm对应表_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the admin user sees the system-scope option, and for admin it starts checked.
        If gllei.gShezhi公设置.G_yonghu <> "admin" Then
            RadioButton1.Visible = False
        Else
            RadioButton1.Checked = True
        End If
        bty = New TongYong.TongYongData("保存模板对应关系表")
        ' Because And binds tighter than Or, this keeps three kinds of rows: rows with no Zhangtao
        ' and no Zhuti, rows of the current Zhangtao with no Zhuti, and rows of the current
        ' Zhangtao and ZhuTi.
        bty.Col(TongYong.TongYongData.sx属性.relcol) = " Zhangtao is null and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and  Zhuti ='" & gllei.gShezhi公设置.G_ZhuTi & "'"
        TreeView1.ImageList = frmimg.ImageList1
        bty.showTree(TreeView1)
        ' The grid stays at one cell until a file is opened into it.
        Grid1.Rows = 1
        Grid1.Cols = 1
        BiaoTocob(ComboBox1)
    End Sub
    Sub BiaoTocob(ByVal cob As ComboBox)
        cob.Items.Clear()
        Dim tabdtb As New DataTable
        tabdtb = gllei.GetDataTable("select * from datatab")
        tabdtb = gllei.HB分组合并(tabdtb, "tabName", "", True)
        ' The leading blank entry lets a record be saved with an empty guizi.
        cob.Items.Add("")
        If tabdtb.Rows.Count > 0 Then
            ' The loop counts from 1, so rows are read at index a-1.
            For a = 1 To tabdtb.Rows.Count
                cob.Items.Add(tabdtb.Rows(a - 1).Item("tabname").ToString)
            Next
        End If

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim msg As String
        Dim ef As gl.easyFileSave
        If RadioButton1.Checked = True Then
            msg = ef.saveAddOrEditFile(TextBox1.Text, "", "", "", "")
        Else
            If RadioButton2.Checked Then
                msg = ef.saveAddOrEditFile(TextBox1.Text, "", "", gllei.gShezhi公设置.G_zhangTao, "")
            Else

                msg = ef.saveAddOrEditFile(TextBox1.Text, "", "", gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_ZhuTi)
            End If
        End If
        If msg <> "" Then
            MsgBox("上传成功.", MsgBoxStyle.Information, "提示")
            TextBox1.Text = ""
        Else
            MsgBox(msg, MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A cancelled dialog leaves the handler; if ShowDialog throws, the message is shown
            ' and the FileName check below still runs.
            If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        Catch ex As Exception
            MsgBox("出错," & Err.Description, MsgBoxStyle.Exclamation, "提示")
        End Try
        If OpenFileDialog1.FileName <> "" Then
            TextBox1.Text = OpenFileDialog1.FileName
            Try
                ' The chosen file is previewed in the grid, and if it cannot be opened the path is
                ' cleared so Button8 will not upload it.
                Grid1.OpenFile(TextBox1.Text)
            Catch ex As Exception
                MsgBox("文件打开出错", MsgBoxStyle.Exclamation, "提示")
                TextBox1.Text = ""
            End Try
        End If
    End Sub
    ''' <summary>
    ''' 保存
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim tt, zz, spmc, ff, filebh, rtn As String
        ' Scope decides tt and zz. System gives both empty, account scope gives the current
        ' zhangTao only, and the third option gives both, e.g. zhangTao "A" and ZhuTi "B" give tt
        ' "A" and zz "B".
        If RadioButton1.Checked = True Then
            tt = ""
            zz = ""
        Else
            If RadioButton2.Checked = True Then
                tt = gllei.gShezhi公设置.G_zhangTao
                zz = ""
            Else
                tt = gllei.gShezhi公设置.G_zhangTao
                zz = gllei.gShezhi公设置.G_ZhuTi
            End If
        End If
        TextBox2.Text = Trim(TextBox2.Text)
        Dim ef As New gl.easyFileSave()
        If TextBox2.Text = "" Then MsgBox("没有指定编号!", MsgBoxStyle.Information, "提示") : Exit Sub
        ' Label6 is the mode flag, set to "增加" by Button7 and "修改" by Button5.
        If Label6.Text = "增加" Then
            bxjlbh = ""
            TextBox2.Text = Trim(TextBox2.Text)
            If TextBox2.Text <> "" Then
                If RadioButton1.Checked = True Then
                    If Strings.Left(TextBox2.Text, 2) <> "01" Then MsgBox("系统内置模板编号必须以01开始", MsgBoxStyle.Information, "提示") : Exit Sub
                Else
                    If RadioButton2.Checked Then
                        If Strings.Left(TextBox2.Text, 2) <> "02" Then MsgBox("系统内置模板编号必须以02开始", MsgBoxStyle.Information, "提示") : Exit Sub
                    End If
                End If

            Else
                MsgBox("没有指定编号!", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            If Strings.Left(TextBox2.Text, 2) = "01" Then
                If RadioButton1.Checked = False Then MsgBox("01编号只能由 系统内置 增加", MsgBoxStyle.Exclamation, "提示") : Exit Sub
            End If
            If Strings.Left(TextBox2.Text, 2) = "02" Then
                If RadioButton2.Checked = False Then MsgBox("02编号只能由 账套内置 增加", MsgBoxStyle.Exclamation, "提示") : Exit Sub
            End If

            ' A new row is filled from the form, and filename2 receives the number as well.
            bty.Add()
            bty.Gbrow("Zhangtao") = tt
            bty.Gbrow("Zhuti") = zz
            bty.Gbrow("Bianhao") = TextBox2.Text
            bty.Gbrow("filename") = TextBox3.Text
            bty.Gbrow("guizi") = ComboBox1.Text
            bty.Gbrow("filename2") = TextBox2.Text
            ' An empty return means the upload succeeded and its new id becomes fileid; on failure
            ' the row is still saved, without a fileid.
            ff = ef.saveAddOrEditFile(TextBox1.Text, "", "", tt, zz)
            If ff = "" Then
                bty.Gbrow("fileid") = ef.Gbid刚保存的文件bid号
            Else
                MsgBox("文件保存失败，" & ff, MsgBoxStyle.Exclamation, "提示")
            End If
            ' update returns error text, and an empty string means success.
            rtn = bty.update()
            If rtn <> "" Then MsgBox(rtn, MsgBoxStyle.Exclamation, "提示")

        Else

            If bxjlbh = "" Then MsgBox("没有可以修改的内容", MsgBoxStyle.Information, "提示") : Exit Sub
            ' A record whose stored number begins with 01 or 02 must keep that prefix when it is
            ' renumbered.
            filebh = bty.Gbrow("Bianhao")
            If Strings.Left(filebh, 2) = "01" Then
                If Strings.Left(TextBox2.Text, 2) <> "01" Then MsgBox("系统内置模板编号必须在01之下。", MsgBoxStyle.Information, "提示") : Exit Sub
            End If
            If Strings.Left(filebh, 2) = "02" Then
                If Strings.Left(TextBox2.Text, 2) <> "02" Then MsgBox("账套内置模板编号必须在02之下。", MsgBoxStyle.Information, "提示") : Exit Sub
            End If
            If Strings.Left(TextBox2.Text, 2) = "01" Then
                If RadioButton1.Checked = False Then MsgBox("01编号只能由 系统内置 增加", MsgBoxStyle.Exclamation, "提示") : Exit Sub
            End If
            If Strings.Left(TextBox2.Text, 2) = "02" Then
                If RadioButton2.Checked = False Then MsgBox("02编号只能由 账套内置 增加", MsgBoxStyle.Exclamation, "提示") : Exit Sub
            End If
            ' The file is replaced only when a new path was chosen, and the existing fileid is
            ' passed in. A row that had no fileid takes the id of the newly saved file.
            If TextBox1.Text <> "" Then

                ff = ef.saveAddOrEditFile(TextBox1.Text, bty.Gbrow("fileid"), "", tt, zz)
                If ff = "" Then
                    If bty.Gbrow("fileid") & "" = "" Then bty.Gbrow("fileid") = ef.Gbid刚保存的文件bid号
                Else
                    MsgBox("文件保存失败，" & ff, MsgBoxStyle.Exclamation, "提示")
                End If
            Else
            End If
            ' The scope columns are rewritten from the radio buttons, so an edit can move a record
            ' to another scope, subject to the prefix checks above.
            bty.Gbrow("Zhangtao") = tt
            bty.Gbrow("Zhuti") = zz
            bty.Gbrow("Bianhao") = TextBox2.Text
            bty.Gbrow("filename") = TextBox3.Text
            bty.Gbrow("guizi") = ComboBox1.Text
            bty.Gbrow("filename2") = TextBox2.Text
            rtn = bty.update()
            If rtn <> "" Then MsgBox(rtn, MsgBoxStyle.Exclamation, "提示")
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If TreeView1.SelectedNode Is Nothing Then MsgBox("没有选择的内容", MsgBoxStyle.Information, "提示") : Exit Sub
        Label6.Text = "修改"
        ' edit loads the row keyed by the node's Tag, and a non-empty message means it failed.
        Dim msg As String = bty.edit(TreeView1.SelectedNode.Tag)
        If msg <> "" Then MsgBox(msg, MsgBoxStyle.Information, "提示") : Exit Sub
        TextBox2.Text = bty.Gbrow("Bianhao")
        TextBox3.Text = bty.Gbrow("filename")
        bxjlbh = TreeView1.SelectedNode.Tag
        Dim kj As New gl.kongjianCaozuo()
        kj.SetCombobox(ComboBox1, bty.Gbrow("guizi"))
        ' The radio is set from the row's scope: an empty Zhangtao means system, a Zhangtao with
        ' an empty Zhuti means account, and otherwise the third option.
        If bty.Gbrow("Zhangtao") = "" Then
            RadioButton1.Checked = True
        Else
            If bty.Gbrow("Zhuti") = "" Then
                RadioButton2.Checked = True
            Else
                RadioButton3.Checked = True
            End If
        End If
        ' The path is cleared so that saving does not re-upload a file unless a new one is picked.
        TextBox1.Text = ""
        Dim filebid As String = bty.Gbrow("fileid")
        If filebid <> "" Then
            Dim ef As New gl.easyFileSave()
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Temps")
            ' The stored file is fetched into the Temps folder under the startup path as "<number>
            ' <name>.flx", e.g. number 0201 and name 报表 give Temps\0201 报表.flx, and then opened in
            ' the grid.
            ef.UpdateFile(filebid, Application.StartupPath & "\Temps\" & TextBox2.Text & " " & TextBox3.Text & ".flx")
            Grid1.OpenFile(Application.StartupPath & "\Temps\" & TextBox2.Text & " " & TextBox3.Text & ".flx")
        Else
            Grid1.Rows = 1
            Grid1.Cols = 1
        End If


    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Label6.Text = "增加"
        ' Add mode makes the file picker available again.
        TextBox1.Enabled = True
        Button1.Visible = True
        TextBox1.Text = ""

    End Sub
    ''' <summary>
    ''' 改变内容时 获得当前所选行中的文件
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Selecting a node previews its file only in add mode. In edit mode the grid keeps the
        ' record loaded by Button5.
        If Label6.Text <> "增加" Then Exit Sub

        Dim filebidStr As String = bty.GetColZhi(TreeView1.SelectedNode.Tag, "fileid")
        If filebidStr <> "" Then
            Dim ef As New gl.easyFileSave()
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Temps")
            ' The temp name comes from the current TextBox2 and TextBox3 text, not from the
            ' selected node.
            ef.UpdateFile(filebidStr, Application.StartupPath & "\Temps\" & TextBox2.Text & " " & TextBox3.Text & ".flx")
            Grid1.OpenFile(Application.StartupPath & "\Temps\" & TextBox2.Text & " " & TextBox3.Text & ".flx")
        Else
            Grid1.Rows = 1
            Grid1.Cols = 1
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Not TreeView1.SelectedNode Is Nothing Then
            ' fileid is read before the row is deleted, and the stored file is removed only when
            ' del returns an empty string.
            Dim filebidStr As String = bty.GetColZhi(TreeView1.SelectedNode.Tag, "fileid")
            Dim rtn As String = bty.del(TreeView1.SelectedNode.Tag, False, "", False, TreeView1.SelectedNode.Text)
            If rtn <> "" Then MsgBox(rtn, MsgBoxStyle.Information, "提示") : Exit Sub
            Dim ef As New gl.easyFileSave()
            ef.DelFile(filebidStr)
        End If


    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Not TreeView1.SelectedNode Is Nothing Then
            ' The caller reads G_OpenBH after the form has closed.
            G_OpenBH = TreeView1.SelectedNode.Tag
            Me.Close()
        Else
            MsgBox("没有选择的内容", MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Closing here leaves G_OpenBH unchanged.
        Me.Close()
    End Sub

End Class
