' 005_KongJian.K写入控件 as 011's card-layout preview (Button11) joins it: the layout grid's cell
' tags to text, text to a table, the table to controls.
Imports Xunit

Public Class KongJianTests
    <Fact>
    Public Sub LayoutTagsBecomeTableAndControls()
        Dim g As New FlexCell.Grid
        g.Rows = 3 : g.Cols = 3
        g.Cell(1, 1).Tag = "7,,x|10,,y|20,,w|200,,h|21,,text|名称,,控件格式|文本框"
        g.Cell(2, 2).Tag = "8,,x|10,,y|60,,w|120,,h|90,,text|照片,,控件格式|片图框"
        Dim k As New KongJian.K写入控件
        Dim text = k.GridToText(g)
        Assert.Equal(g.Cell(1, 1).Tag & "[<>]" & g.Cell(2, 2).Tag, text)

        Dim tab = k.TextToTab(text)
        Assert.Equal(2, tab.Rows.Count)
        Assert.Equal("7", tab.Rows(0)("bid").ToString)
        Assert.Equal("200", tab.Rows(0)("w").ToString)
        Assert.Equal("名称", tab.Rows(0)("text").ToString)
        Assert.Equal("片图框", tab.Rows(1)("控件格式").ToString)

        Dim p As New Panel
        k.tabToKongJian表到控制(tab, p)
        ' Only the 文本框 row gets controls: a label and the box beside it.
        Assert.Equal(2, p.Controls.Count)
        Dim box = p.Controls("kt7"), lab = p.Controls("kl7")
        Assert.Equal("名称", lab.Text)
        Assert.Equal(20, box.Top)
        Assert.Equal(10 + lab.Width, box.Left)
        Assert.Equal(200 - lab.Width, box.Width)
    End Sub

    <Fact>
    Public Sub EmptyGridGivesNoText()
        Dim g As New FlexCell.Grid
        g.Rows = 1 : g.Cols = 3
        Dim k As New KongJian.K写入控件
        Assert.Equal("", k.GridToText(g))
        Assert.Null(k.TextToTab(""))
    End Sub
End Class
