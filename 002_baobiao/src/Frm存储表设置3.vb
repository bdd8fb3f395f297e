' Edits the rules for where network-report data is stored, and creates the storage tables those
' rules point to. Load reads the settings text from system setting 系统设置/网络报表中数据保存规则/zhi5 into bxt,
' then fills two grids, a default text box and two enable checkboxes from it. Button1 writes the
' controls back into the same bxt and saves its text, so Load must run first. Button2 checks the
' tables named in Grid1, Button3 creates one BaoBiaoShuJu table, and Button4 calls Button3 for a
' range of numbers.
Option Explicit On
Public Class Frm存储表设置3
    ''' <summary>
    ''' Holds the parsed settings text shared by Load and Button1; nothing is saved until Button1
    ''' passes its GText to gllei.W.
    ''' </summary>
    Dim bxt As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Dim gllei As New gl.gl(True)

    Dim bgset As New SetGrid.SetGrid


    Private Sub Frm存储表设置3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' In Grid1, column 1 shows the entity name with its code in Tag, column 2 the table
        ' number, and column 3 notes that Button2 overwrites.
        Grid1.Cols = 4
        Grid1.Cell(0, 1).Text = "主体选择"
        Grid1.Cell(0, 2).Text = "表号"
        Grid1.Cell(0, 3).Text = "备注"

        Grid1.Column(1).CellType = FlexCell.CellTypeEnum.PopList

        Grid1.DisplayFocusRect = False
        Grid2.DisplayFocusRect = False

        Grid2.Cols = 3
        Grid2.Cell(0, 1).Text = "表号"
        Grid2.Cell(0, 2).Text = "备注"


        bxt.GText = gllei.gShezhi公设置.G_wangLuoBaoBiao报表规则设置
        bxt.GText = gllei.R("系统设置", "网络报表中数据保存规则", "zhi5")

        Dim bd As New DataTable
        bd = bxt.GetTab三列("主体分类")
        If bd.Rows.Count > 0 Then
            Dim bd1 As New DataTable
            ' Entity names come from ztedit for the current account set and are added as column
            ' zhi1 by the call's key columns sx and name.
            bd1 = gllei.GetDataTable("select Name,zhi1 from ztedit where zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'")
            bd = gllei.zuo左连接追加列(bd, "sx", bd1, "name", "zhi1", "")

            ' Button1 saves only rows whose column 1 Tag is set, so loaded rows need their key
            ' there for a later save to keep them.
            bgset.DataToGridcol(bd, "主体选择,表号", "zhi1,value,", Grid1, 0, 1, "sx", 1, False)

        End If


        bd = bxt.GetTab三列("日分类")


        ' On save, each nonblank row i is written under key "日" & i, so a row's position names its
        ' key: table 12 in row 3 is saved as 日3.
        bgset.DataToGridcol(bd, "表号", "value", Grid2, 0, 1, "", "0", False)

        TextBox1.Text = bxt.SetOrGet属性("默认", "默认", True)

        ' Val of an empty or missing flag is 0, which leaves the box unchecked; Button1 writes "1"
        ' or "" to match.
        CheckBox1.Checked = Val(bxt.SetOrGet属性("启用项", "主体分类", True)) <> 0


        CheckBox2.Checked = Val(bxt.SetOrGet属性("启用项", "日分类", True)) <> 0

    End Sub

    Private Sub Grid1_ButtonClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles Grid1.ButtonClick
        If e.Col = 1 Then
            Dim s As New JiBenXinXi.SelectGet("核算主体", "")

            Dim drx As DataRow

            ' If the picker returns Nothing, the cell keeps its old name and code.
            drx = s.Show(Grid1.Cell(e.Row, e.Col).Text, JiBenXinXi.SelectGet.Get方法.show)
            If Not drx Is Nothing Then

                Grid1.Cell(e.Row, 1).Text = drx(s.Gty.Col(TongYong.TongYongData.sx属性.名称列)).ToString
                Grid1.Cell(e.Row, 1).Tag = drx(s.Gty.Col(TongYong.TongYongData.sx属性.工号)).ToString

            End If
        End If
    End Sub

    Private Sub Grid1_CellChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If e.Col = 1 Then
            ' Clearing the name also clears the code, so Button1 and Button2 skip the row.
            If Grid1.Cell(e.Row, e.Col).Text = "" Then
                Grid1.Cell(e.Row, e.Col).Tag = ""

            End If
        ElseIf e.Col = 2 Then

        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer

        ' Row 0 is the header, so data rows start at 1.
        For i = 1 To Grid1.Rows - 1

            If Grid1.Cell(i, 1).Tag <> "" Then

                If Trim(Grid1.Cell(i, 2).Text) <> "" Then

                    Dim hang As Integer
                    ' Table number "12" gives table BaoBiaoShuJu12; any result of 0 or more means
                    ' the query ran.
                    hang = jc检测表存在("BaoBiaoShuJu" & Trim(Grid1.Cell(i, 2).Text))
                    If hang >= 0 Then
                        Grid1.Cell(i, 3).Text = "该表已有行：" & hang.ToString
                    Else
                        Grid1.Cell(i, 3).Text = "没有指定的表"
                    End If
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the row count as an Integer, or -1 when the query fails, such as when the table does
    ''' not exist. Doubling "]" keeps the name a single bracketed identifier.
    ''' </summary>
    Private Function jc检测表存在(ByVal tabname As String) As Integer
        Try
            Dim dt As New DataTable
            dt = gllei.GetDataTable("select count(id) as shu from [" & Replace(tabname, "]", "]]") & "]")
            Return dt.Rows(0)(0).ToString
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        ' The rows are written again from the grids, so a cleared row leaves no old entry behind.
        bxt.del清除指定id("主体分类")
        bxt.del清除指定id("日分类")
        For i = 1 To Grid1.Rows - 1

            ' A row is saved only when it has both an entity code and a table number.
            If Grid1.Cell(i, 1).Tag <> "" And Trim(Grid1.Cell(i, 2).Text) <> "" Then
                bxt.SetOrGet属性("主体分类", Grid1.Cell(i, 1).Tag, True) = Trim(Grid1.Cell(i, 2).Text)

            End If
        Next
        For i = 1 To Grid2.Rows - 1
            If Trim(Grid2.Cell(i, 1).Text) <> "" Then
                bxt.SetOrGet属性("日分类", "日" & i.ToString, True) = Trim(Grid2.Cell(i, 1).Text)
            End If
        Next
        bxt.SetOrGet属性("默认", "默认", True) = TextBox1.Text

        If CheckBox1.Checked Then
            bxt.SetOrGet属性("启用项", "主体分类", True) = "1"
        Else
            bxt.SetOrGet属性("启用项", "主体分类", True) = ""
        End If
        If CheckBox2.Checked Then
            bxt.SetOrGet属性("启用项", "日分类", True) = "1"
        Else
            bxt.SetOrGet属性("启用项", "日分类", True) = ""
        End If
        ' This is the only point where the edited rules are stored.
        gllei.W("系统设置", "网络报表中数据保存规则", "zhi5", bxt.GText)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("没有指定表号")
            Exit Sub
        End If
        If jc检测表存在("BaoBiaoShuJu" & Trim(TextBox2.Text)) >= 0 Then
            MsgBox("表BaoBiaoShuJu" & Trim(TextBox2.Text) & " 已存在！")
            Exit Sub
        End If
        Dim sqlstr As String

        ' The name is trimmed and escaped the same way as in jc检测表存在, so the existence check and
        ' the create refer to the same table.
        sqlstr = "    CREATE TABLE [dbo].[BaoBiaoShuJu" & Replace(Trim(TextBox2.Text), "]", "]]") & "] (" & _
        "	 [Id] [bigint] IDENTITY (1, 1) NOT NULL ," & _
        "	[baobiaoBid] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[row] [bigint] NULL ," & _
        "[col] [bigint] NULL ," & _
        "[TextRowCOL] [varchar] (100) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[tiaoJian] [varchar] (200) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[Nian] [int] NULL ," & _
        "[yue] [int] NULL ," & _
        "[ri] [int] NULL ," & _
        "[ji] [int] NULL ," & _
        "[text] [varchar] (3600) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[tag] [varchar] (3600) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[Tiaojian2] [varchar] (200) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[delbiaoji] [varchar] (2) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[zhuangtai] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[tiaoJianxiangmuShu] [int] NULL ," & _
        "[GongShi] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[bieMing] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ," & _
        "[zhangtao] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL " & _
        ")"
        ' The primary key and the two indexes go into the same command text as CREATE TABLE, so
        ' one ExecuteNonQuery runs the whole batch.
        sqlstr = sqlstr & " alter table [BaoBiaoShuJu" & Replace(Trim(TextBox2.Text), "]", "]]") & "] add primary key (id)"

        sqlstr = sqlstr & " CREATE NONCLUSTERED INDEX IX_BaoBiaoShuJu ON [BaoBiaoShuJu" & Replace(Trim(TextBox2.Text), "]", "]]") & "](baobiaoBid,row,col,tiaoJian,Nian,yue,ri,bieMing)"
        sqlstr = sqlstr & " CREATE NONCLUSTERED INDEX IX_BaoBiaoShuJu_1 ON [BaoBiaoShuJu" & Replace(Trim(TextBox2.Text), "]", "]]") & "](baobiaoBid,row,col,tiaoJian)"


        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sqlstr, Conn)
        ' The connection is opened only if closed, and it is closed after the attempt even when an
        ' error is shown, because Catch handles the error.
        If Conn.State = ConnectionState.Closed Then
            Conn.Open()
        End If
        Try
            cmd.ExecuteNonQuery()
            If ts成功提示 Then
                MsgBox("成功创建", MsgBoxStyle.Information, "提示")

            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        Conn.Close()


    End Sub


    ''' <summary>
    ''' When False, Button3 shows no success box, but it still reports errors and tables that
    ''' already exist.
    ''' </summary>
    Dim ts成功提示 As Boolean = True
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim ret As String
        ts成功提示 = False
        ' Each number is passed to Button3 through TextBox2; Button3's own check skips tables that
        ' already exist.
        For i As Integer = 501 To 1000

            TextBox2.Text = Trim(i.ToString)
            Button3_Click(sender, e)
            ' ret gets every number in the range, whether or not its table was created, and the
            ' list ends up in TextBox1.
            If ret = "" Then
                ret = i.ToString
            Else
                ret = ret & "," & i.ToString
            End If
        Next
        TextBox1.Text = ret
        MsgBox("完成批量建表 100")
        ' Restores the success message for later single creates from Button3.
        ts成功提示 = True

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
