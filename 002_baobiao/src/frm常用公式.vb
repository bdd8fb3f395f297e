''' <summary>
''' The functions and keywords the report formulas know (those yonghubaobiao computes), with their
''' use; 复制 puts the chosen one on the clipboard for pasting into a cell.
''' </summary>
Public Class frm常用公式
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents Button1 As New Button With {.Text = "复制", .Dock = DockStyle.Bottom}
    ''' <summary>
    ''' Each entry is "formula|description", split on '|' into the two grid columns, so neither part
    ''' may contain '|'.
    ''' </summary>
    Private Shared ReadOnly bGongShi() As String = {
        "=sum(A1:B3)|区域求和",
        "=round(A1*B1,2)|四舍五入到指定小数位",
        "=if(A1>0,B1,C1)|条件成立取第二个值，否则取第三个值",
        "=ifstr(A1=""是"",B1,C1)|按文字条件取值",
        "=getcell(A1)|取本表单元格的值",
        "=gettabcell(表,单元格,条件)|表间取数：取其他子表单元格的值",
        "=getselectsql(...)|按条件从其他表汇总取数",
        "=findhangget(...)|按行查找取数",
        "=findlieget(...)|按列查找取数",
        "=zflj(A1,B1)|字符连接",
        "=dyname(查找的原值,分类名)|按对应名称关系返回对应的名称",
        "=ddgjz(""表年"")|取关键字：年 月 日 日期 时间 表年 表月 表日 上月 上季度 昨天 月末最后一天 条件值 用户名 制表人 主体名称 公司名称 账套名称",
        "#所有条件值 #不含本表值 #本期之前值|表间取数中的条件写法"}

    Public Sub New()
        Me.Text = "常用公式"
        Me.ClientSize = New Size(620, 380)
        Me.Controls.Add(Grid1)
        Me.Controls.Add(Button1)
        Grid1.Cols = 3
        ' One extra row is added for the header, so the 13 entries fill rows 1 to 13.
        Grid1.Rows = bGongShi.Length + 1
        Grid1.Cell(0, 1).Text = "公式"
        Grid1.Cell(0, 2).Text = "说明"
        For i As Integer = 0 To bGongShi.Length - 1
            Grid1.Cell(i + 1, 1).Text = bGongShi(i).Split("|"c)(0)
            Grid1.Cell(i + 1, 2).Text = bGongShi(i).Split("|"c)(1)
        Next
        ' Column 0 is the fixed column and is shrunk to almost nothing, since it holds no data.
        Grid1.Column(0).Width = 10
        Grid1.Column(1).Width = 200
        Grid1.Column(2).Width = 380
        Grid1.Locked = True
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    End Sub

    ''' <summary>
    ''' The button and a double-click on the grid both copy the selected formula.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Grid1.DoubleClick
        ' Row 0 is the header, so nothing is copied when it is selected; only column 1, the
        ' formula without its description, goes to the clipboard.
        If Grid1.Selection.FirstRow > 0 Then Clipboard.SetText(Grid1.Cell(Grid1.Selection.FirstRow, 1).Text)
    End Sub
End Class
