Imports Xunit

' The grid as the program's screens use it: templates kept with SaveFile/OpenFile (002's
' 报表模板\*.flx) and combo columns whose change the screens handle in CellChange.
Public Class FlexCellTests
    <Fact>
    Public Sub SavedGridOpensWithSameCellsAndFormats()
        Dim g As New FlexCell.Grid
        g.Rows = 6 : g.Cols = 4
        g.Cell(0, 1).Text = "名称" : g.Range(0, 1, 0, 2).Merge()
        g.Column(2).CellType = FlexCell.CellTypeEnum.ComboBox
        g.ComboBox(2).Items.Add("甲") : g.ComboBox(2).Items.Add("乙")
        g.Column(3).Width = 120 : g.Column(3).Mask = FlexCell.MaskEnum.Numeric : g.Column(3).DecimalLength = 2
        g.Row(2).Height = 33
        For r = 1 To 5
            g.Cell(r, 1).Text = "行" & r & vbTab & "a\b" & vbCrLf & "x"
            g.Cell(r, 1).Tag = "id" & r
            g.Cell(r, 3).Text = (r * 1.5).ToString()
        Next
        g.Cell(2, 3).BackColor = Drawing.Color.Yellow
        g.Cell(2, 3).Alignment = FlexCell.AlignmentEnum.RightCenter
        g.Cell(3, 1).FontBold = True
        g.Cell(4, 2).Locked = True
        g.Range(1, 1, 2, 3).Borders(FlexCell.EdgeEnum.Outline) = FlexCell.LineStyleEnum.thicker
        Dim file = IO.Path.GetTempFileName()
        Try
            Assert.True(g.SaveFile(file))
            Dim h As New FlexCell.Grid
            Assert.True(h.OpenFile(file))
            Assert.Equal(6, h.Rows) : Assert.Equal(4, h.Cols)
            For r = 0 To 5
                For c = 0 To 3
                    Assert.Equal(g.Cell(r, c).Text, h.Cell(r, c).Text)
                    Assert.Equal(g.Cell(r, c).Tag, h.Cell(r, c).Tag)
                    Assert.Equal(g.Cell(r, c).BackColor.ToArgb(), h.Cell(r, c).BackColor.ToArgb())
                    Assert.Equal(g.Cell(r, c).Alignment, h.Cell(r, c).Alignment)
                    Assert.Equal(g.Cell(r, c).FontBold, h.Cell(r, c).FontBold)
                    Assert.Equal(g.Cell(r, c).Locked, h.Cell(r, c).Locked)
                    Assert.Equal(g.Cell(r, c).CellType, h.Cell(r, c).CellType)
                Next
            Next
            Assert.True(h.Range(0, 2, 0, 2).MergeCells)
            Assert.Equal(FlexCell.LineStyleEnum.thicker, h.Range(1, 1, 1, 1).Borders(FlexCell.EdgeEnum.Top))
            Assert.Equal(120, h.Column(3).Width) : Assert.Equal(FlexCell.MaskEnum.Numeric, h.Column(3).Mask)
            Assert.Equal(2, h.Column(3).DecimalLength) : Assert.Equal(33, h.Row(2).Height)
            Assert.Equal(2, h.ComboBox(2).Items.Count) : Assert.Equal("乙", h.ComboBox(2).GetItemText(1))
            Assert.False(h.OpenFile(file & ".missing"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub LockedComboColumnTakesOnlyItsItemsThroughCellChange()
        ' The screens hand CellChange to SetGrid.FangZhiCom防止下拉菜单粘贴, which keeps a locked
        ' combo column to its items: "02" becomes the item "02 银行", text of no item is cleared.
        Dim s As New SetGrid.SetGrid
        Dim g As New FlexCell.Grid
        g.Rows = 4 : g.Cols = 3
        g.Column(1).CellType = FlexCell.CellTypeEnum.ComboBox
        g.ComboBox(1).Items.Add("01 现金") : g.ComboBox(1).Items.Add("02 银行")
        g.ComboBox(1).Locked = True
        Dim changes = 0
        AddHandler g.CellChange, Sub(sender, e)
                                     changes += 1
                                     s.FangZhiCom防止下拉菜单粘贴(g, e)
                                 End Sub
        g.Cell(1, 1).Text = "02"
        g.Cell(2, 1).Text = "09"
        g.Cell(3, 1).Text = "01 现金"
        Assert.Equal("02 银行", g.Cell(1, 1).Text)
        Assert.Equal("", g.Cell(2, 1).Text)
        Assert.Equal("01 现金", g.Cell(3, 1).Text)
        Assert.Equal(5, changes)
        g.ComboBox(1).Locked = False
        g.Cell(2, 1).Text = "自由"
        Assert.Equal("自由", g.Cell(2, 1).Text)
    End Sub
End Class
