Imports Xunit
Imports TongYong

''' <summary>
''' TongYongData as the screens use it, on the module 项目明细维护 of the schema script's datatab rows
''' (table XiangMuMingXi), in a fresh catalog of the SQL Server stand-in.
''' </summary>
Public Class TongYongTests
    Implements IDisposable
    ' The engine leaves the shared connection open, as gl's reads do; other tests set its string.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for each test and disposes it afterwards, so the shared
        ' connection is closed after every test.
        gl.Module1.Conn.Close()
    End Sub
    Private Shared Function MingXi(ByVal db As SqlStandIn) As TongYongData
        gl.Module1.Conn.Close()
        gl.Module1.Conn.ConnectionString = db.ConnectionString
        Dim t As New TongYongData("项目明细维护")
        ' Col is given a where-condition on zhangtao, Zztid and XiangMuName, matching the values
        ' Add writes into each new row.
        t.Col = "zhangtao='001' and Zztid='01' and XiangMuName='客户'"
        ' With rule "2,2", "01" is a first-level code and "0101" its child with parent "01". "012"
        ' fits neither length and is refused.
        t.Col(TongYongData.sx属性.编号规则) = "2,2"
        Return t
    End Function
    Private Shared Function Add(ByVal t As TongYongData, ByVal bh As String, ByVal name As String) As String
        ' Add starts a new row in GBRow, and update writes it. It returns an empty string on
        ' success, or else the message text that the tests check.
        t.Add()
        t.GBRow("zhangtao") = "001"
        t.GBRow("Zztid") = "01"
        t.GBRow("XiangMuName") = "客户"
        t.GBRow("bh") = bh
        t.GBRow("name") = name
        Return t.update()
    End Function

    <Fact>
    Public Sub RowIsAddedEditedFoundByCodeAndDeleted()
        Using db As New SqlStandIn()
            Dim t = MingXi(db)
            Assert.Equal("", Add(t, "01", "华东"))
            Dim bid As String = t.GetBidFor编号("01")
            Assert.NotEqual("", bid)
            Assert.True(t.edit(bid) = "")
            t.GBRow("name") = "华东区"
            Assert.Equal("", t.update())
            Assert.Equal("华东区", t.GetRowFor编号("01")("name").ToString)
            Assert.Equal("", t.del(bid))
            Assert.Null(t.GetRowFor编号("01"))
        End Using
    End Sub

    <Fact>
    Public Sub CodeBreakingTheRuleIsRefused()
        Using db As New SqlStandIn()
            Dim t = MingXi(db)
            Assert.Contains("不符合编码规则", Add(t, "012", "三位"))
            ' The parent check needs code "02" to exist before "0201" can be added.
            Assert.Contains("上级编号 02 不存在", Add(t, "0201", "无上级"))
            Assert.Equal("", Add(t, "01", "华东"))
            Assert.Contains("已存在", Add(t, "01", "重号"))
            Assert.Null(t.GetRowFor编号("012"))
        End Using
    End Sub

    <Fact>
    Public Sub UpperLevelKeepsItsRowsAndTree()
        Using db As New SqlStandIn()
            Dim t = MingXi(db)
            Add(t, "01", "华东")
            Add(t, "0101", "上海")
            ' moji on "01" turns 1 once it has a child and goes back to 0 after the child is
            ' deleted.
            Assert.Equal("1", t.GetRowFor编号("01")("moji").ToString)
            Dim tv As New TreeView
            t.showTree(tv)
            Assert.Equal("01 华东", tv.Nodes(0).Text)
            ' A node's Tag holds the row's bid, and the child node sits under its parent's node.
            Assert.Equal(t.GetBidFor编号("0101"), CStr(tv.Nodes(0).Nodes(0).Tag))
            Assert.Contains("有下级", t.del(t.GetBidFor编号("01")))
            Assert.Equal("", t.del(t.GetBidFor编号("0101")))
            Assert.Equal("0", t.GetRowFor编号("01")("moji").ToString)
        End Using
    End Sub

    <Fact>
    Public Sub DrawnTreeFollowsAddEditAndDelete()
        Using db As New SqlStandIn()
            Dim t = MingXi(db)
            Dim tv As New TreeView
            ' The tree is drawn before any row exists, so the node changes seen below come from
            ' update and del themselves.
            t.showTree(tv)
            Add(t, "01", "华东")
            Assert.Equal("01 华东", tv.Nodes(0).Text)
            Dim bid As String = t.GetBidFor编号("01")
            t.edit(bid)
            t.GBRow("name") = "华东区"
            t.update()
            Assert.Equal("01 华东区", tv.Nodes(0).Text)
            t.del(bid)
            Assert.Equal(0, tv.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PickerReturnsTheChosenRow()
        Using db As New SqlStandIn()
            Dim t = MingXi(db)
            Add(t, "01", "华东")
            Add(t, "02", "华南")
            ' ShowForm is modal, so the timer selects the second grid row (index 1) and presses
            ' the form's AcceptButton.
            Dim tm As New Timer With {.Interval = 200}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If TypeOf f Is Frm选择 Then
                                            tm.Stop()
                                            Dim g As DataGridView = f.Controls.OfType(Of DataGridView)().First()
                                            g.CurrentCell = g.Rows(1).Cells(0)
                                            CType(f.AcceptButton, Button).PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
            tm.Start()
            Dim r As DataRow = t.ShowForm("")
            ' Col(Bid名称) gives the name of the key column, and the chosen row's key is compared
            ' with the bid of "02".
            Assert.Equal(t.GetBidFor编号("02"), r(t.Col(TongYongData.sx属性.Bid名称)).ToString)
        End Using
    End Sub
End Class
