''' <summary>
''' Pivot view of one cell of a template: its value in every sub-table the user may see (limited by
''' the filter condition given), with the total. TextBox1 names the cell; HScrollBar1 steps along
''' the columns; with CheckBox1 the owner sheet's selected cell is followed.
''' </summary>
Public Class Form透视查询
    Inherits System.Windows.Forms.Form
    ' Placed, not docked: frm我的报表 moves these three into its panel and sets their Top itself.
    Friend WithEvents Label2 As New Label With {.Name = "Label2", .Location = New Point(4, 32), .AutoSize = True}
    Friend WithEvents TextBox1 As New TextBox With {.Name = "TextBox1", .Location = New Point(240, 28), .Width = 100}
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Name = "Grid1", .Location = New Point(0, 54), .Size = New Size(360, 300), .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom}
    Friend WithEvents HScrollBar1 As New HScrollBar With {.Name = "HScrollBar1", .Dock = DockStyle.Bottom, .Minimum = 1, .Maximum = 256}
    Friend WithEvents Label3 As New Label With {.Name = "Label3", .Dock = DockStyle.Bottom, .Height = 18, .Text = "提示：点击列头可以排序"}
    Friend WithEvents CheckBox1 As New CheckBox With {.Name = "CheckBox1", .Dock = DockStyle.Bottom, .Text = "跟随表中选择的单元格", .Checked = True}
    Friend WithEvents Button1 As New Button With {.Name = "Button1", .Dock = DockStyle.Top, .Text = "查询"}
    Private bMoBanRow As DataRow
    Private bTiaoJian As String
    Private bb As New yonghubaobiao("", "", "", False)
    Private bMoBan As New MoBanAndZiBiao

    Public Sub New(ByVal MoBanRow As DataRow, ByVal ge As String, ByVal tiaojian As String)
        bMoBanRow = MoBanRow
        bTiaoJian = tiaojian
        Me.Text = "透视查询"
        Me.ClientSize = New Size(360, 420)
        Me.Controls.AddRange(New Control() {Grid1, Button1, TextBox1, Label2, CheckBox1, Label3, HScrollBar1})
        TextBox1.Text = ge
        Grid1.AllowUserSort = True
        Grid1.Locked = True
    End Sub

    Public Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ShowGe显示(TextBox1.Text)
    End Sub

    ''' <summary>Lists the value of cell ge (A1 form) in each sub-table, with the total in the last row.</summary>
    Public Sub ShowGe显示(ByVal ge As String)
        TextBox1.Text = ge
        If bMoBanRow Is Nothing Then Exit Sub
        Dim r As Integer = bb.getRC(ge, 1), c As Integer = bb.getRC(ge, 2)
        If r < 1 Or c < 1 Then
            Label2.Text = "单元格无效：" & ge
            Exit Sub
        End If
        If c <= HScrollBar1.Maximum Then HScrollBar1.Value = c
        Dim bid As String = bMoBanRow("bid").ToString
        Dim zi As DataTable = bMoBan.Getzibiao(bid, bMoBan.Ys约束查询(bid, bTiaoJian))
        Dim sj As DataTable = SqlTab("select tiaoJian,text from " & GetBaoBiaoShuJuName(bid) & " where baobiaoBid=@p0 and row=@p1 and col=@p2 and GongShi is null", bid, r.ToString, c.ToString)
        Dim n As Integer = If(zi Is Nothing, 0, zi.Rows.Count)
        Grid1.Cols = 3
        Grid1.Rows = n + 2
        Grid1.Cell(0, 1).Text = "子表"
        Grid1.Cell(0, 2).Text = ge
        Dim hj As Double = 0
        For i As Integer = 0 To n - 1
            Dim v As String = ""
            For Each d As DataRow In sj.Rows
                If d("tiaoJian").ToString = zi.Rows(i)("savewhere").ToString Then v = d("text").ToString
            Next
            Grid1.Cell(i + 1, 1).Text = zi.Rows(i)("name").ToString
            Grid1.Cell(i + 1, 2).Text = v
            hj += Val(v)
        Next
        Grid1.Cell(n + 1, 1).Text = "合计"
        Grid1.Cell(n + 1, 2).Text = hj.ToString
        Label2.Text = bMoBanRow("name").ToString & " " & ge & "：共 " & n & " 张表，合计 " & hj
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScrollBar1.Scroll
        Dim r As Integer = bb.getRC(TextBox1.Text, 1)
        If r > 0 And e.NewValue <> e.OldValue Then ShowGe显示(bb.ExcelMode(e.NewValue) & r)
    End Sub
End Class
