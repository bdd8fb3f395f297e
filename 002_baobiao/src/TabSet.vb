' Maintains report-template records for the current account set in one form, with add, edit,
' delete, file upload and sharing. The form works in one of two modes. With GeRenMoShi empty it
' lists the templates of the system picked in ComboBox1; otherwise it lists the current user's
' personal templates. The field bjl ties the handlers together. ToolStripButton3 loads a tree node
' into the text boxes and sets bjl to the node's Tag. ToolStripButton2 clears it. ToolStripButton1
' then either adds a new row or updates the row being edited, depending on whether bjl is empty.
Imports baobiao.Module1
''' <summary>
''' Every handler reads and writes the shared record through bty. Permission checks go through
''' byhlei and cj创建权.
''' </summary>
Public Class TabSet

    Dim bty As New TongYong.TongYongData("")
    Dim btu As New fuzhudll.Frm图片
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Tag of the record being edited; empty means add mode. Save, delete, sharing, range selection
    ''' and tree selection all branch on it.
    ''' </summary>
    Dim bjl As String
    ''' <summary>
    ''' updateFile is the local path picked with Button6. filebid is the stored file id of the
    ''' record being edited; it is empty when adding, so the upload is saved as a new file.
    ''' </summary>
    Dim updateFile As String, filebid As String = ""
    Dim byhlei As New JiBenXinXi.YongHu("")
    Dim bmoban As New MoBanAndZiBiao
    Dim yiqidong As Boolean = False
    ''' <summary>
    ''' Delimiter set for the per-user attribute text that Load fills in shared mode; cj创建权 reads
    ''' the user's number prefixes from it.
    ''' </summary>
    Private bTkong As New TextSet.XML类似("", "|<|>|#|;", "|#>>")
    ''' <summary>
    ''' Must be set before the form loads, because Load picks the mode from it. When non-empty it is
    ''' compared with the current user id and stored in the xitong column.
    ''' </summary>
    Public GeRenMoShi As String = ""
    Private Sub TabSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Users without this permission get a read-only condition box and lose the admin buttons
        ' and the new-number checkbox. TextBox4 stays in its designer state for them; save later
        ' branches on whether it is read-only.
        If byhlei.qx权限单个("账套报表管理员", "") = False Then


            Me.ToolStripButton6.Visible = False
            Me.ToolStripButton7.Visible = False
            Me.Label6.Visible = True
            Me.TextBox7.ReadOnly = True
            Me.CheckBox2.Visible = False
            Me.Button6.Enabled = False
            Me.ToolStripButton8.Visible = False
            Me.ToolStripSeparator3.Visible = False
            Me.ToolStripSeparator2.Visible = False
        Else
            Me.ToolStripButton8.Visible = True
            Me.Button6.Enabled = True
            Me.Label6.Visible = True
            Me.ToolStripButton6.Visible = True
            Me.ToolStripButton7.Visible = True
            Me.Label6.Visible = True
            Me.TextBox7.ReadOnly = False
            Me.TextBox4.ReadOnly = False
            Me.CheckBox2.Visible = True
        End If

        Dim b As New Get返回设置的匹配保存规则
        ' Proposes a table number up front so TextBox4 shows one before any save; save may replace
        ' it.
        gllei.gShezhi公设置.BaoBiaoShuJuHao = b.获取一个表名号()
        Me.TextBox4.Text = gllei.gShezhi公设置.BaoBiaoShuJuHao

        ' Rebuilds bty from the table name set up under 报表系统表名设置, using the shuxing/zhi columns.
        ' Every later call on bty works on this table.
        bty = New TongYong.TongYongData(bty.GetTab("报表系统表名设置", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")

        Me.TreeView1.ImageList = btu.ImageList1

        If Me.GeRenMoShi = "" Then
            bmoban.set报表体系ShowCom(Me.ComboBox1, "")
            ' Only shared mode loads the per-user attribute text, so in personal mode cj创建权
            ' returns False unless the user holds the report-admin permission.
            bTkong.GText = gllei.R("用户在报表模板管理中的级别", gllei.gShezhi公设置.G_zhangTao, "zhi5")
        Else
            Me.ToolStripButton5.Text = "共享给.."
            Me.Label4.Visible = True

            Me.Label4.Left = Me.ComboBox1.Left
            Me.Label4.Top = Me.ComboBox1.Top

            Me.ComboBox1.Visible = False

            Me.Label4.Text = byhlei.GetNameforBid(gllei.gShezhi公设置.G_yonghu) & " 个人的表格"
            ' Personal mode filters on xitong equal to the user id, matching what save writes to
            ' xitong in this mode.
            bty.Col(TongYong.TongYongData.sx属性.tj条件) = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and xitong='" & gllei.gShezhi公设置.G_yonghu & "'"
            bty.showTree(Me.TreeView1)
            Me.ToolStripLabel1.Text = "增加"
        End If
        Me.ToolStripButton5.Visible = False
        yiqidong = True

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim bf As New JiBenXinXi.kx可选项选择("年,月,日,季")

        bf.ShowDialog()
        ' An empty byes means the dialog picked nothing, so the condition text is left as is.
        If bf.byes <> "" Then
            Me.TextBox7.Text = gllei.ts.AddTextTo串中无就增加(Me.TextBox7.Text, bf.byes)
        End If



    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The name is cleared first so a cancelled dialog leaves it empty and the previous
        ' updateFile is kept.
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.ShowDialog()

        If Me.OpenFileDialog1.FileName <> "" Then
            updateFile = OpenFileDialog1.FileName
            Me.TextBox2.Text = IO.Path.GetFileName(updateFile)
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Me.CheckBox1.Checked = False Then
            Me.Button6.Visible = False
        Else
            Me.Button6.Visible = True
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        '保存与修改
        If Me.GeRenMoShi = "" Then
            If Not byhlei.qx权限单个("账套管理员", "") Then
                ' Non-admins may only save numbers that fall under one of their prefixes for the
                ' selected system; see cj创建权.
                If Me.cj创建权(bmoban.GetbidForCombox当前bid(Me.ComboBox1), gllei.ts.QuKongQian(Me.TextBox5.Text)) = False Then
                    MsgBox("您无权进行操作当前要保存的编号内容！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            End If
        Else
            If Me.GeRenMoShi <> gllei.gShezhi公设置.G_yonghu Then
                MsgBox("不可能出现的问题，在个人模式中，你的用户bid与打开时的不同！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
        End If

        ' The condition items are required; they also decide below whether the day-based table
        ' number is used.
        If Trim(Me.TextBox7.Text) = "" Then
            MsgBox("没有指定存储关键项,不可以进行保存！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim b As New Get返回设置的匹配保存规则
        ' In add mode a fresh table number is drawn when the user cannot type one or has ticked
        ' CheckBox2; otherwise the typed number is kept.
        If bjl = "" Then
            If Me.TextBox4.ReadOnly Then
                Me.TextBox4.Text = b.获取一个表名号()
            Else
                If Me.CheckBox2.Checked Then
                    Me.TextBox4.Text = b.获取一个表名号()
                End If
            End If
        End If

        If bjl = "" Then
            ' Add must run before any GBRow assignment so the values below go into the new row and
            ' not into the last edited one.
            bty.Add()  '运行完保证is.add( =true)
        End If

        Dim stim As DateTime = gllei.GetTime()
        Dim erroy, eroer2 As String
        If Me.CheckBox1.Checked = True Then
            '上传成功后返回的 文件名信息，写入base


            If Me.updateFile = "" Then
                MsgBox("没有指定要上传的文件！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If

            Dim Save As New gl.easyFileSave
            ' Passing filebid makes an edit replace the template's existing file; in add mode it
            ' is empty. filebanben is rebuilt from the save time so each upload gets a new version
            ' value.
            erroy = Save.saveAddOrEditFile(updateFile, filebid, "", gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_ZhuTi, True)
            If erroy <> "" Then
                MsgBox(erroy, MsgBoxStyle.Information, "提示")
                Exit Sub
            Else
                If Save.Gbid刚保存的文件bid号 = "" Then
                    MsgBox("没有返回文件bid,不可以进行增加，否则模板将无法保存，请联系管理员！-1", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                bty.GBRow("filebid") = Save.Gbid刚保存的文件bid号
                bty.GBRow("filebanben") = gllei.ts.GetRnd生成随机字符(stim, 6, "0", "")
            End If
        Else
            '还是要上传一个默认的空的flx文件
            If bjl = "" Then

                Dim Save As New gl.easyFileSave
                erroy = Save.saveAddOrEditFile(System.Windows.Forms.Application.StartupPath & "\nothingtab.flx", filebid, "", gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_ZhuTi, True)
                If erroy <> "" Then
                    MsgBox(erroy, MsgBoxStyle.Information, "提示")
                    Exit Sub
                Else

                    Me.TextBox2.Text = "nothingtab.flx"
                    If Save.Gbid刚保存的文件bid号 = "" Then
                        MsgBox("没有返回文件bid,不可以进行增加，否则模板将无法保存，请联系管理员！-2", MsgBoxStyle.Information, "提示")
                        Exit Sub
                    End If
                    bty.GBRow("filebid") = Save.Gbid刚保存的文件bid号
                    bty.GBRow("filebanben") = gllei.ts.GetRnd生成随机字符(stim, 6, "0", "")

                End If


            End If

        End If


        bty.GBRow("bianhao") = Me.TextBox5.Text
        bty.GBRow("name") = Me.TextBox1.Text
        bty.GBRow("mobanname") = Me.TextBox2.Text
        bty.GBRow("Zhangtao") = gllei.gShezhi公设置.G_zhangTao '用户自己账套

        bty.GBRow("Shuoming") = Me.TextBox3.Text

        If Me.GeRenMoShi = "" Then
            ' xitong holds the selected system id in shared mode, or the owner's user id in
            ' personal mode.
            bty.GBRow("xitong") = bmoban.GetbidForCombox当前bid(Me.ComboBox1)
        Else
            bty.GBRow("xitong") = Me.GeRenMoShi
        End If


        If Me.CheckBox3.Checked Then
            ' A stop flag stored as "1" when set and as an empty string when not, which is what
            ' the edit handler compares against.
            bty.GBRow("tingyong") = "1"
        Else
            bty.GBRow("tingyong") = ""
        End If

        bty.GBRow("savefanwei") = Me.TextBox6.Text
        bty.GBRow("tiaoJianxiangmu") = Me.TextBox7.Text


        '------------创建时的默认权限设置

        If bjl = "" Then
            bty.GBRow("Chuangjianren") = gllei.gShezhi公设置.G_yonghu
            bty.GBRow("chuangjianshijian") = stim
            If Me.GeRenMoShi <> "" Then
                Dim bb As New TextSet.XML类似("", "|<|>|#|;", "|#>>")
                ' Personal templates are created with the owner already allowed to change the
                ' template format.
                bb.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1"
                bty.GBRow("quanxian") = bb.GText
            End If

        End If
        '-----------------------------------

        If bjl = "" Then
            ' The same rule as for drawing the number: a condition containing 日 switches to the
            ' day-based table number. For example, 年,日 does, while 年,月 keeps TextBox4's value.
            If Me.TextBox4.ReadOnly Then
                '如果随机，或者，为可修改状态时，如果用户选择了“日分类”，则将根据“日分类”设置重新获取一遍表号

                Dim tj As Boolean = gllei.ts.FindBaoHanText(Me.TextBox7.Text, "日")
                If tj Then
                    gllei.gShezhi公设置.BaoBiaoShuJuHao = b.get日分类设置表号()
                Else
                    gllei.gShezhi公设置.BaoBiaoShuJuHao = Me.TextBox4.Text
                End If
            Else
                If Me.CheckBox2.Checked Then

                    Dim tj As Boolean = gllei.ts.FindBaoHanText(Me.TextBox7.Text, "日")
                    If tj Then
                        gllei.gShezhi公设置.BaoBiaoShuJuHao = b.get日分类设置表号()
                    Else
                        gllei.gShezhi公设置.BaoBiaoShuJuHao = Me.TextBox4.Text
                    End If
                Else
                    gllei.gShezhi公设置.BaoBiaoShuJuHao = Me.TextBox4.Text
                End If
            End If
            ' Only an add passes a table number. An edit passes an empty string, and TextBox4 is
            ' not written back in that case.
            erroy = bty.update(gllei.gShezhi公设置.BaoBiaoShuJuHao)

            Me.TextBox4.Text = gllei.gShezhi公设置.BaoBiaoShuJuHao
        Else
            erroy = bty.update("")

        End If

        If erroy <> "" Then
            MsgBox(erroy, MsgBoxStyle.Information, "提示")
            Exit Sub
        Else
            If bjl = "" Then
                MsgBox("保存新增成功！", MsgBoxStyle.Information, "提示")
            Else
                MsgBox("修改成功！", MsgBoxStyle.Information, "提示")
            End If
        End If
        '运行完保证is.edit = true 
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
        If Me.GeRenMoShi = "" Then
            If Not byhlei.qx权限单个("账套管理员", "") Then
                If Me.cj创建权(bmoban.GetbidForCombox当前bid(Me.ComboBox1), gllei.ts.QuKongQian(Me.TreeView1.SelectedNode.Text)) = False Then
                    MsgBox("您无权进行修改当前的模板内容！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            End If
        End If

        ' edit loads the row with this Tag into GBRow; only on success are the fields filled and
        ' edit mode entered.
        Dim b As String = bty.edit(Me.TreeView1.SelectedNode.Tag)
        If b <> "" Then
            MsgBox(b, MsgBoxStyle.Information, "提示")
        Else
            Me.TextBox1.Text = bty.GBRow("name")
            Me.TextBox2.Text = bty.GBRow("mobanname")
            Me.TextBox3.Text = bty.GBRow("Shuoming")

            Me.TextBox5.Text = bty.GBRow("bianhao")

            Me.TextBox6.Text = bty.GBRow("savefanwei")
            Me.TextBox7.Text = bty.GBRow("tiaoJianxiangmu")
            Me.updateFile = ""

            ' Kept so a later upload during this edit overwrites the same stored file rather than
            ' creating a new one.
            Me.filebid = bty.GBRow("filebid")
            If bty.GBRow("tingyong") = "1" Then
                Me.CheckBox3.Checked = True
            Else
                Me.CheckBox3.Checked = False
            End If

            bjl = Me.TreeView1.SelectedNode.Tag

            Me.ToolStripLabel1.Text = "修改"
            Me.ToolStripButton5.Visible = True
            Me.ComboBox1.Enabled = False
            ' The table number is the Tag with its first 20 characters dropped. A 24-character Tag
            ' ending in 0012 gives Mid(tag, 21, 4) = "0012". Tags of 20 characters or fewer make
            ' the length argument negative, which Mid rejects.
            Me.TextBox4.Text = Mid(Me.TreeView1.SelectedNode.Tag, 21, Len(Me.TreeView1.SelectedNode.Tag) - 20)

        End If
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        '删除
        If Me.GeRenMoShi = "" Then
            If Not byhlei.qx权限单个("账套管理员", "") Then
                If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
                If Me.cj创建权(bmoban.GetbidForCombox当前bid(Me.ComboBox1), gllei.ts.QuKongQian(Me.TreeView1.SelectedNode.Text)) = False Then
                    MsgBox("您无权进行操作当前的编号内容！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
            End If
        End If

        ' Delete is only allowed in add mode, so the edit state can never point at a removed row.
        If bjl <> "" Then
            MsgBox("修改模式下，不可以进行删除", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
        If MsgBox("真的要删除吗，删除后表中的数据无法再恢复", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
            If MsgBox("请慎重操作！该操作将会删除该模板表以下的子表与子表中的所有历史数据，而且不可以恢复，是否继续？", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + CInt(MsgBoxStyle.Critical), MsgBoxStyle), "重要提示") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Tag and file id are read before del because the row is gone afterwards.
            Dim bs37 As String = Me.TreeView1.SelectedNode.Tag
            Dim 要删除的文件bid As String = bty.GetColZhi(Me.TreeView1.SelectedNode.Tag, "filebid")

            Dim b As String = bty.del(Me.TreeView1.SelectedNode.Tag, False, "", False, Me.TreeView1.SelectedNode.Text)

            If b <> "" Then
                MsgBox(b, MsgBoxStyle.Information, "提示")
                Exit Sub
            Else
                '还要删除下面的子表也可以，不然再建立新时，有可能这个号作为随机啊之类的还会分配，如果用户按日分类，没有号码重复就不好了


                gllei.SQLdel("delete BaoBiaoZiBiao  where mobanbid ='" & bs37 & "'")

                ' Dependent rows are removed only after the template row is deleted successfully:
                ' subtables, the template's rows in its data table, its stored file and its query
                ' settings.
                Dim zibiaoname As String = GetBaoBiaoShuJuName(bs37)
                gllei.SQLdel("delete " & zibiaoname & " where baobiaoBid ='" & bs37 & "'")


                Dim save As New gl.easyFileSave
                save.DelFile(要删除的文件bid)

                gllei.SQLdel("delete BaoBiaoChaXun where mobanbid ='" & bs37 & "'")


                MsgBox("删除完成", MsgBoxStyle.Information, "提示")

            End If


        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        '增加
        bjl = ""
        '也将文件清空
        filebid = ""
        ' Returning to add mode also hides sharing and re-enables system selection, which edit
        ' mode locked.
        Me.ToolStripLabel1.Text = "增加"
        Me.ToolStripButton5.Visible = False
        Me.ComboBox1.Enabled = True
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Dim bb As New frm管理权
        bb.ShowDialog()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Sharing needs an existing template, so it only opens in edit mode with bjl set.
        If Me.ToolStripLabel1.Text = "修改" Then
            '权限分配
            If bjl = "" Then Exit Sub
            Dim bb As New frm权限共享
            bb.MobanID = bjl
            bb.ShowDialog()
        End If
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        '报表体系名称管理
        If byhlei.qx权限单个("账套报表体系名称", "") Then
            Dim tixi As New JiBenXinXi.frmGG("账套报表体系名称", True, "4")
            tixi.ShowDialog()
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Only shared mode refills the tree from the combo; personal mode filled it once at load.
        If Me.GeRenMoShi = "" Then
            If bmoban.GetbidForCombox当前bid(Me.ComboBox1) <> "" Then
                bty.Col(TongYong.TongYongData.sx属性.tj条件) = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and xitong='" & bmoban.GetbidForCombox当前bid(Me.ComboBox1) & "'"
                bty.showTree(Me.TreeView1)
                Me.ToolStripLabel1.Text = "增加"
            End If
            Me.ToolStripButton5.Visible = False
        End If

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
        ' Share-button visibility is only updated while editing, using the same rule as save.
        If bjl = "" Then
            Exit Sub
        End If
        If Me.cj创建权(bmoban.GetbidForCombox当前bid(Me.ComboBox1), gllei.ts.QuKongQian(Me.TreeView1.SelectedNode.Text)) Then
            Me.ToolStripButton5.Visible = True
        Else
            Me.ToolStripButton5.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True for report admins. Otherwise it reads the user's entry for tixi from bTkong and
    ''' tests bianhao against each value QuShu returns, as a prefix. Empty attribute text, an empty
    ''' entry or an empty bianhao give False.
    ''' </summary>
    Private Function cj创建权(ByVal tixi As String, ByVal bianhao As String) As Boolean
        If byhlei.qx权限单个("账套报表管理员", "") Then
            Return True
        End If
        If Me.bTkong.GText = "" Then
            Return False
        End If

        Dim trt1 As String = bTkong.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, tixi)

        If trt1 = "" Then
            Return False
        End If
        If bianhao = "" Then
            Return False
        End If

        Dim zz As Integer = gllei.ts.ZuShu(trt1)
        Dim i As Integer
        For i = 1 To zz

            ' The first value at least as long as bianhao ends the whole check with False. For
            ' example, with "01" first, bianhao "0105" gives True, while bianhao "02" gives False
            ' without looking at later values.
            If bianhao.Length <= gllei.ts.QuShu(trt1, i).Length Then
                Return False
            Else
                If Mid(bianhao, 1, gllei.ts.QuShu(trt1, i).Length) = gllei.ts.QuShu(trt1, i) Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim bb As New frm设计器
        bb.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The range picker needs the saved template, so it only works in edit mode. New picks are
        ' appended with a comma.
        If bjl <> "" Then
            Dim Set范围 As New frm选择范围
            Set范围.Label1.Text = "已设置的单元格：" & Me.TextBox6.Text


            bmoban.lie行列名(Set范围.Grid1)
            Dim error1 As String
            ' The template is loaded into the picker's grid, which is then locked so the user can
            ' only select cells.
            error1 = bmoban.Open只打开模板(bjl, Set范围.Grid1)

            If error1 <> "" Then
                MsgBox(error1, MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            Set范围.Grid1.Locked = True

            Set范围.gYiXuan = Me.TextBox6.Text
            Set范围.ShowDialog()

            If Set范围.gYes <> "" Then
                If Me.TextBox6.Text = "" Then
                    Me.TextBox6.Text = Set范围.gYes

                Else
                    Me.TextBox6.Text &= "," & Set范围.gYes

                End If

            End If
        End If

    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.TextBox6.Text = ""
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.TextBox7.Text = ""
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        If Me.GeRenMoShi = "" Then
            Dim bb As New Form查看共享概览(bmoban.GetbidForCombox当前bid(Me.ComboBox1))
            bb.ShowDialog()
        Else
            Dim bb As New Form查看共享概览(Me.GeRenMoShi)
            bb.ShowDialog()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick consumes one value from the VB random sequence.
        Rnd()
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        Dim bt As New System.Data.DataTable
        Try
            ' The box text is appended to a table name, so anything other than word characters
            ' exits. An empty box matches and counts BaoBiaoShuJu itself.
            If Not System.Text.RegularExpressions.Regex.IsMatch(Trim(Me.TextBox4.Text), "^\w*$") Then Exit Sub

            bt = gllei.GetDataTable("select count(id) from BaoBiaoShuJu" & Trim(Me.TextBox4.Text))


            If bt.Rows.Count > 0 Then
                MsgBox("指定的数据库表： BaoBiaoShuJu" & Trim(Me.TextBox4.Text) & " 共有数据 " & bt.Rows(0).Item(0).ToString & "行")

            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
