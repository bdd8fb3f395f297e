''' <summary>
''' Shows one message's title and body read-only, marks it as opened by the current user, and lists
''' every message from the same original sender that was addressed to that user. The constructor
''' stores the message bid. Load displays that message first, because show消息 fills bFsr发送人bid from
''' the message's attribute XML, and the list query and sender label both need that value. Clicking
''' a title in the grid reloads the text boxes through show消息 but leaves the list as it is. Resize
''' stacks the controls from the text boxes downward.
''' </summary>
Public Class XiaoXiShow3

    Dim bbid As String
    Dim bWenJian As gl.filesave文件系统窗体
    Dim gllei As New gl.gl(True)
    Dim bFsr发送人bid As String = ""
    Dim byhlei As New YongHu("")
    Private Sub XiaoXiShow3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the form is built with an empty bid, it closes before any query runs.
        If bbid = "" Then Me.Close() : Exit Sub
        Grid1.Locked = True
        TextBox1.ReadOnly = True
        TextBox2.ReadOnly = True
        Call show消息(bbid)
        Call showlishi所有发送人的消息(bFsr发送人bid)
        byhlei.bzt = gllei.gShezhi公设置.G_zhangTao
        Label1.Text = "发送人:" & byhlei.GetNameforBid(bFsr发送人bid)
        Call XiaoXiShow3_Resize(sender, e)
    End Sub
    ''' <summary>
    ''' Doubles single quotes so values can sit inside the SQL string literals built here; O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function
    Private Sub show消息(ByVal xxbid As String)
        If xxbid = "" Then Exit Sub
        Dim sjy As New gl.shuju数据控制()
        sjy.Begin("XiaoXi", " zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and bid='" & SqlText(xxbid) & "'")
        If sjy.Count > 0 Then
            ' bbid follows the message on screen, so the attachment button and the properties
            ' label act on it rather than on the message the form opened with.
            bbid = xxbid
            TextBox1.Text = sjy.row("biaoti").ToString
            TextBox2.Text = sjy.row("neirong").ToString

            ' Val and Int accept non-numeric size text: "abc" gives 0, which hides the attachment
            ' button.
            If Int(Val(sjy.row("Wenjiandaxiao").ToString)) > 0 Then
                Button2.Visible = True
            Else
                Button2.Visible = False
            End If

            ' Openok is replaced by what del串内容 returns for it and the current user id, and update
            ' saves this before the sender is read.
            sjy.row("Openok") = gllei.ts.del串内容(sjy.row("Openok").ToString, gllei.gShezhi公设置.G_yonghu) '已看过的
            Call sjy.update()
            Dim sxXml As New TextSet.XMLfast类似(sjy.row("shuxing").ToString, "|<|>|#|;", "|#>>")
            ' The sender comes from the attribute XML, not a column; the list and Label1 depend on
            ' it, so show消息 must run before showlishi所有发送人的消息.
            bFsr发送人bid = sxXml.SetOrGet属性("原始信息", "最开始的发送人", True)
            Label2.Text = "时间:" & gllei.ts.DateToZhengChang得到正常日期(CDate(sjy.row("shijian").ToString), " y")
        Else
            MsgBox("消息不存在！可能已被删除", MsgBoxStyle.Exclamation, "提示")
            ' The form closes only if no sender is known yet, as on first load. After a grid click
            ' the earlier sender is set, so the previous content stays on screen.
            If bFsr发送人bid = "" Then Me.Close()
        End If
    End Sub
    Private Sub showlishi所有发送人的消息(ByVal fasongren As String)
        If fasongren <> "" Then
            Dim sjb As New DataTable
            ' Jieshouren must be the current user id alone, or hold it as a whole comma-delimited
            ' entry; "u1" does not match "u12".
            sjb = gllei.GetDataTable("select biaoti,bid,shijian from XiaoXi where zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and YuanFasongren='" & SqlText(fasongren) & "' and (Jieshouren='" & SqlText(gllei.gShezhi公设置.G_yonghu) & "' or Jieshouren like '" & SqlText(gllei.gShezhi公设置.G_yonghu) & ",%' or Jieshouren like '%," & SqlText(gllei.gShezhi公设置.G_yonghu) & ",%' or Jieshouren like '%," & SqlText(gllei.gShezhi公设置.G_yonghu) & "') order by Paixu,id desc ")

            Grid1.AutoRedraw = False
            Grid1.Cols = 3
            Grid1.Column(0).Visible = False
            Grid1.ExtendLastCol = True
            ' Header row 0 is hidden and row i holds DataTable row i-1, so three results give
            ' Rows=4 with data in rows 1 to 3.
            Grid1.Rows = sjb.Rows.Count + 1
            Grid1.Row(0).Visible = False
            If sjb.Rows.Count > 0 Then
                For i As Integer = 1 To sjb.Rows.Count
                    Grid1.Cell(i, 1).Text = sjb.Rows(i - 1).Item("biaoti").ToString
                    Grid1.Cell(i, 2).Text = sjb.Rows(i - 1).Item("shijian").ToString
                    ' The bid sits in the hidden column 0's Tag so a hyperlink click can load that
                    ' message.
                    Grid1.Cell(i, 0).Tag = sjb.Rows(i - 1).Item("bid").ToString
                Next
            End If
            Grid1.Column(1).CellType = FlexCell.CellTypeEnum.CellTypeHyperLink
            Grid1.Column(1).Width = Grid1.Width - 200
            Grid1.AutoRedraw = True
            Grid1.Refresh()
        End If
    End Sub

    Public Sub New(ByVal bid As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        bbid = bid
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        bWenJian = New gl.filesave文件系统窗体(gllei.gShezhi公设置.G_zhangTao, "", "", "消息中的附件", bbid, "", True)
        Call bWenJian.ShowDialog()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Grid1_HyperLinkClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.HyperLinkClickEventArgs) Handles Grid1.HyperLinkClick
        ' Clicks on the hidden header row are ignored.
        If e.Row <= 0 Then Exit Sub
        e.Changed = True
        e.URL = ""
        If Grid1.Cell(e.Row, 0).Tag <> "" Then Call show消息(Grid1.Cell(e.Row, 0).Tag)
    End Sub
    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim xx As New XiaoXi
        ' Shows the properties of bbid, the message currently displayed.
        MsgBox(xx.get属性(bbid, True), MsgBoxStyle.Information, "消息属性")
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' bFsr发送人bid belongs to the last message loaded, which may be one picked from the grid.
        Dim fs As New FrmXiaoXi(bFsr发送人bid)
        Call fs.ShowDialog()
    End Sub

    Private Sub XiaoXiShow3_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        TextBox1.Top = 10
        TextBox2.Top = TextBox1.Top + TextBox1.Height + 3
        ' TextBox2 gets the height left after the grid, two button heights and 5 pixels.
        TextBox2.Height = Me.ClientSize.Height - TextBox2.Top - Grid1.Height - Button2.Height * 2 - 5
        TextBox1.Width = Me.ClientSize.Width - TextBox1.Left * 2
        TextBox2.Width = TextBox1.Width
        Label1.Top = TextBox2.Top + TextBox2.Height + 3
        Label2.Top = Label1.Top
        Button2.Top = Label1.Top
        Button1.Top = Label1.Top
        Button3.Top = Label1.Top
        Button2.Left = ClientSize.Width - Button1.Width * 3 - Button2.Width
        Button3.Left = ClientSize.Width - Button2.Width * 2 - 30
        Button1.Left = Button3.Left + Button3.Width + 8

        ' The grid starts two button heights below TextBox2, leaving room for the label and button
        ' row.
        Grid1.Top = TextBox2.Top + TextBox2.Height + Button2.Height * 2

        Label3.Top = Grid1.Top - Label3.Height - 2
        Grid1.Width = TextBox2.Width

    End Sub
End Class
