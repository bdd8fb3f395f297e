''' <summary>
''' The queries (BaoBiaoChaXun) of one template: pick one to edit, add/modify/delete them through
''' ChaXun, and run the chosen one (汇总 or 追加 over the sub-tables picked in frm子表选择) into GridShow.
''' </summary>
Public Class form查询选择
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Row 0 is the header, and row i+1 stands for bTab row i; Row() relies on this mapping, and
    ''' column 0 holds the row's bid in its Tag.
    ''' </summary>
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Location = New Point(4, 4), .Size = New Size(300, 230)}
    Friend WithEvents GridShow As New FlexCell.Grid With {.Location = New Point(4, 270), .Size = New Size(700, 260), .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom}
    Friend WithEvents TextBox1 As New TextBox   '名称
    ''' <summary>
    ''' Item 0 is 汇总 and item 1 is 追加; Grid1_Click and Button4_Click depend on this order.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}  '方法
    Friend WithEvents TextBox2 As New TextBox   '范围
    Friend WithEvents TextBox3 As New TextBox   '说明
    Friend WithEvents TextBox4 As New TextBox   '固定行
    Friend WithEvents TextBox5 As New TextBox   '小计列
    Friend WithEvents TextBox6 As New TextBox   '空行判断范围
    Friend WithEvents CheckBox1 As New CheckBox With {.Text = "小计"}
    Friend WithEvents CheckBox2 As New CheckBox With {.Text = "合同类合并"}
    Friend WithEvents Button1 As New Button With {.Text = "新增"}
    Friend WithEvents Button2 As New Button With {.Text = "修改"}
    Friend WithEvents Button3 As New Button With {.Text = "删除"}
    Friend WithEvents Button4 As New Button With {.Text = "执行查询"}
    Private bMoBanBid As String
    ''' <summary>
    ''' Adding, editing, deleting, listing and running queries all go through this one instance, and
    ''' its BiLi计算比例 event updates the title.
    ''' </summary>
    Private WithEvents bCX As New ChaXun
    ''' <summary>
    ''' This is the query list last loaded by ShowList; Row() maps grid rows onto it, so it has to
    ''' be reloaded whenever Grid1 is rebuilt.
    ''' </summary>
    Private bTab As DataTable

    Public Sub New(ByVal mobanbid As String)
        bMoBanBid = mobanbid
        Me.Text = "查询及设置"
        Me.ClientSize = New Size(710, 536)
        ComboBox1.Items.AddRange(New Object() {"汇总", "追加"})
        ComboBox1.SelectedIndex = 0
        Dim y As Integer = 4
        ' Each pair is a caption and its control; captions go at x 312 and controls at x 380,
        ' stepping 28 pixels down from y 4. After the seven pairs y reaches 200, where the check
        ' boxes are placed.
        For Each p As Object() In New Object()() {New Object() {"名称", TextBox1}, New Object() {"方法", ComboBox1}, New Object() {"范围", TextBox2}, New Object() {"说明", TextBox3}, New Object() {"固定行", TextBox4}, New Object() {"小计列", TextBox5}, New Object() {"空行判断", TextBox6}}
            Me.Controls.Add(New Label With {.Text = p(0), .Location = New Point(312, y + 3), .AutoSize = True})
            CType(p(1), Control).SetBounds(380, y, 200, 22)
            Me.Controls.Add(CType(p(1), Control))
            y += 28
        Next
        CheckBox1.Location = New Point(380, y) : CheckBox2.Location = New Point(480, y)
        Dim x As Integer = 4
        For Each b As Button In New Button() {Button1, Button2, Button3, Button4}
            ' The buttons share row y 240, 80 pixels apart: x 4, 84, 164 and 244.
            b.Location = New Point(x, 240) : x += 80
        Next
        Me.Controls.AddRange(New Control() {Grid1, GridShow, CheckBox1, CheckBox2, Button1, Button2, Button3, Button4})
        Grid1.Locked = True
        ' Row selection lets a click anywhere in a row pick that query, read through
        ' Selection.FirstRow.
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        GridShow.Locked = True
    End Sub

    Private Sub form查询选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowList()
    End Sub

    Private Sub ShowList()
        bTab = bCX.GetTabForMoBan查询名称(bMoBanBid)
        Grid1.Cols = 3
        ' One extra row is added for the header, so 3 queries give 4 rows.
        Grid1.Rows = bTab.Rows.Count + 1
        Grid1.Cell(0, 1).Text = "查询名称"
        Grid1.Cell(0, 2).Text = "方法"
        For i As Integer = 0 To bTab.Rows.Count - 1
            Grid1.Cell(i + 1, 0).Tag = bTab.Rows(i)("bid").ToString
            Grid1.Cell(i + 1, 1).Text = bTab.Rows(i)("name").ToString
            Grid1.Cell(i + 1, 2).Text = bTab.Rows(i)("lei").ToString
        Next
        Grid1.Column(0).Visible = False
    End Sub

    Private Function Row() As DataRow
        Dim r As Integer = Grid1.Selection.FirstRow
        ' Header row 0, an unloaded list, or a row past the list all return Nothing, so callers
        ' must check before indexing.
        If r < 1 Or bTab Is Nothing OrElse r > bTab.Rows.Count Then Return Nothing
        Return bTab.Rows(r - 1)
    End Function

    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        Dim r As DataRow = Row()
        If r Is Nothing Then Exit Sub
        TextBox1.Text = r("name").ToString
        ' Any lei other than 追加 selects 汇总, matching the mapping Button4_Click uses to choose the
        ' method.
        ComboBox1.SelectedIndex = If(r("lei").ToString = "追加", 1, 0)
        TextBox2.Text = r("fanwei").ToString
        TextBox3.Text = r("shuoming").ToString
        TextBox4.Text = r("gudingrow").ToString
        TextBox5.Text = r("xiaojifanwei").ToString
        TextBox6.Text = r("KongHangFanWei").ToString
        ' Flags are read as numbers, so "1" sets the box and empty or non-numeric text clears it.
        CheckBox1.Checked = Val(r("Xiaoji").ToString) <> 0
        CheckBox2.Checked = Val(r("HeTonglei").ToString) <> 0
    End Sub

    ''' <summary>
    ''' Add and modify share this handler; the sender decides which ChaXun call is made, and both
    ''' require a name and a range.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then
            MsgBox("名称与范围不可以为空", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim s As String
        If sender Is Button1 Then
            ' A new query starts with an empty morenxuanxiang.
            s = bCX.add(bMoBanBid, TextBox1.Text, ComboBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, CheckBox1.Checked, CheckBox2.Checked, "", TextBox6.Text)
        Else
            If Row() Is Nothing Then Exit Sub
            ' Editing passes the stored morenxuanxiang back unchanged, since this form has no
            ' field for it.
            s = bCX.edit(Row()("bid").ToString, bMoBanBid, TextBox1.Text, ComboBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, CheckBox1.Checked, CheckBox2.Checked, Row()("morenxuanxiang").ToString, TextBox6.Text)
        End If
        ' A non-empty string from ChaXun is shown as a message. The list is reloaded either way,
        ' so Grid1 and bTab stay in step.
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示")
        ShowList()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Row() Is Nothing Then Exit Sub
        ' The delete happens only when the user confirms.
        If MsgBox("真的要删除查询""" & Row()("name").ToString & """吗？", MsgBoxStyle.YesNo, "提示") = MsgBoxResult.No Then Exit Sub
        Dim s As String = bCX.del(Row()("bid").ToString, bMoBanBid)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示")
        ShowList()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim r As DataRow = Row()
        If r Is Nothing Then
            MsgBox("请先选择一个查询", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' A lei of 追加 selects 追加汇总 and anything else selects 汇总汇总, as in Grid1_Click.
        Dim ff As ChaXun.fangfa汇总 = If(r("lei").ToString = "追加", ChaXun.fangfa汇总.zj追加汇总, ChaXun.fangfa汇总.jh汇总汇总)
        ' Cutting GridShow back to its header row clears the previous result before the new one is
        ' filled in.
        GridShow.Rows = 1
        ' The query runs from the stored row, not from the edit boxes, so unsaved edits have no
        ' effect. Empty gudingrow becomes 0 through Val.
        bCX.GetHuiZongTab汇总(r("bid").ToString, bMoBanBid, r("fanwei").ToString, ff, GridShow, CInt(Val(r("gudingrow").ToString)), r("xiaojifanwei").ToString, ChaXun.chaxue方法.z子表选择, Val(r("Xiaoji").ToString) <> 0, Val(r("HeTonglei").ToString) <> 0, r("morenxuanxiang").ToString, True, r("KongHangFanWei").ToString)
    End Sub

    Private Sub bCX_BiLi计算比例(ByVal blshu As String) Handles bCX.BiLi计算比例
        ' The text raised by ChaXun is added after the fixed title.
        Me.Text = "查询及设置 " & blshu
    End Sub
End Class
