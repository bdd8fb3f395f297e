''' <summary>
''' The charts of a template. Each chart is one id of the settings text (XMLfast类似): Chart位置 is the
''' cell that holds the chart, 数据范围 the cells it draws ("B2:D6"), 按行 "1" to plot by rows.
''' bgset已设置内容 returns the edited settings; ShowTab draws them (showTuBiao图表) and saves them with
''' the format.
''' </summary>
Public Class Frm图表
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created once with the form and placed by docking, so the grid fills whatever the bottom
    ''' panel leaves.
    ''' </summary>
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents Panel1 As New Panel With {.Dock = DockStyle.Bottom, .Height = 60}
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(70, 6), .Width = 60}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(200, 6), .Width = 90}
    Friend WithEvents CheckBox1 As New CheckBox With {.Text = "按行", .Location = New Point(300, 6), .AutoSize = True}
    Friend WithEvents Button1 As New Button With {.Text = "加入", .Location = New Point(8, 32)}
    Friend WithEvents Button2 As New Button With {.Text = "删除", .Location = New Point(89, 32)}
    Friend WithEvents Button3 As New Button With {.Text = "确定", .Location = New Point(250, 32)}
    Public bgset已设置内容 As String
    ''' <summary>
    ''' Holds the parsed settings text: each add and delete edits it, and ShowList rebuilds the grid
    ''' from it, so the grid is only a view of it.
    ''' </summary>
    Private bxml As TextSet.XMLfast类似

    Public Sub New(ByVal settings As String, ByVal bid As String)
        bgset已设置内容 = settings
        bxml = New TextSet.XMLfast类似(settings, "|<|>|#|;", "|#>>")
        Me.Text = "图表"
        Me.ClientSize = New Size(380, 280)
        Panel1.Controls.AddRange(New Control() {New Label With {.Text = "图表位置", .Location = New Point(8, 9), .AutoSize = True}, TextBox1, New Label With {.Text = "数据范围", .Location = New Point(140, 9), .AutoSize = True}, TextBox2, CheckBox1, Button1, Button2, Button3})
        Me.Controls.Add(Grid1)
        Me.Controls.Add(Panel1)
        ' Locked with row selection, the grid only picks a row for 删除; every edit goes through the
        ' panel fields.
        Grid1.Locked = True
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        ShowList()
    End Sub

    Private Sub ShowList()
        Dim gllei As New gl.gl(True)
        Dim ids As String = bxml.GetId文本串
        ' An empty id list gives 0 data rows, so only the header row remains; otherwise ZuShu
        ' counts the ids and each id fills one row.
        Dim n As Integer = If(ids = "", 0, gllei.ts.ZuShu(ids))
        Grid1.Cols = 4
        Grid1.Rows = n + 1
        Grid1.Cell(0, 1).Text = "图表位置"
        Grid1.Cell(0, 2).Text = "数据范围"
        Grid1.Cell(0, 3).Text = "按行"
        For i As Integer = 1 To n
            Dim id As String = gllei.ts.QuShu(ids, i)
            ' The id sits in the Tag of column 0 so Button2 can delete by the selected row.
            Grid1.Cell(i, 0).Tag = id
            Grid1.Cell(i, 1).Text = bxml.SetOrGet属性(id, "Chart位置", True)
            Grid1.Cell(i, 2).Text = bxml.SetOrGet属性(id, "数据范围", True)
            Grid1.Cell(i, 3).Text = bxml.SetOrGet属性(id, "按行", True)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bb As New yonghubaobiao("", "", "", False)
        ' Both getRC parts of the chart cell and the first row of the range must be at least 1; Or
        ' evaluates all three calls.
        If bb.getRC(TextBox1.Text, 1) < 1 Or bb.getRC(TextBox1.Text, 2) < 1 Or bb.Getfanweizhi范围号(TextBox2.Text, yonghubaobiao.Selecton.row1) < 1 Then
            MsgBox("图表位置或数据范围无效，例如：A10 与 B2:D6", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' The id comes from the clock, e.g. at 14:03:05.123 it is "c140305123".
        Dim id As String = "c" & Format(Now, "HHmmssfff")
        ' Trimmed and upper-cased, so " b2:d6" is stored as "B2:D6".
        bxml.SetOrGet属性(id, "Chart位置") = UCase(Trim(TextBox1.Text))
        bxml.SetOrGet属性(id, "数据范围") = UCase(Trim(TextBox2.Text))
        bxml.SetOrGet属性(id, "按行") = If(CheckBox1.Checked, "1", "0")
        ShowList()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' FirstRow 0 is the header, which holds no id.
        If Grid1.Selection.FirstRow < 1 Then Exit Sub
        bxml.del清除指定id(Grid1.Cell(Grid1.Selection.FirstRow, 0).Tag)
        ShowList()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Only 确定 copies the edited text out; closing any other way leaves the settings passed to
        ' New.
        bgset已设置内容 = bxml.GText
        Me.Close()
    End Sub
End Class
