Imports System.Data.SqlClient
''' <summary>
''' Account-set-level projects (table zhangtaoxiangmu: bid, zhangtao, xiangmuname, bianmaguize).
''' The name is what reports and pickers look up ("账套级项目维护"), the rule numbers its sub-items
''' (zTzixingmu子项设置).
''' </summary>
Public Class zhangtaoxiangmu
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' Holds the rows ShowList last loaded, and ListBox1 gets one item per row in the same order,
    ''' so a list index is also a row index here.
    ''' </summary>
    Dim bxtab As New DataTable
    ''' <summary>
    ''' An empty value means the next save adds a new project instead of editing one.
    ''' </summary>
    Dim bxbid As String = "" '修改中的项目bid

    ''' <summary>
    ''' The projects of the current account set, ordered by name.
    ''' </summary>
    Public Function GetTab() As DataTable
        ' Scoped to the current account set from gllei, as every read and write in this class is.
        Dim da As New SqlDataAdapter("select * from zhangtaoxiangmu where zhangtao=@zt order by xiangmuname", gllei.GConn)
        da.SelectCommand.Parameters.AddWithValue("@zt", gllei.gShezhi公设置.G_zhangTao)
        Dim tab As New DataTable
        da.Fill(tab)
        Return tab
    End Function

    ''' <summary>
    ''' Adds (empty bid) or edits a project; returns "" on success or the reason it was refused.
    ''' </summary>
    Public Function Save项目(ByVal bid As String, ByVal name As String, ByVal guize规则 As String) As String
        name = Trim(name)
        If name = "" Then Return "请指定项目名称！"
        Dim s As String = gllei.ts.jiance编号分组设置全法检测(guize规则, 20)
        If s <> "" Then Return "编码规则：" & s
        ' One read returns both the row being edited (matched by bid) and any row that already
        ' uses the name, so the loop can tell the edited row apart from a name clash.
        Dim da As New SqlDataAdapter("select * from zhangtaoxiangmu where zhangtao=@zt and (xiangmuname=@name or bid=@bid)", gllei.GConn)
        da.SelectCommand.Parameters.AddWithValue("@zt", gllei.gShezhi公设置.G_zhangTao)
        da.SelectCommand.Parameters.AddWithValue("@name", name)
        da.SelectCommand.Parameters.AddWithValue("@bid", bid)
        ' The builder derives the insert and update commands from the select, so da.Update can
        ' write tab back.
        Dim cb As New SqlCommandBuilder(da)
        Dim tab As New DataTable
        da.Fill(tab)
        Dim r As DataRow = Nothing
        For Each x As DataRow In tab.Rows
            ' For example, when editing bid A1 to a name that row B2 holds, the B2 row refuses the
            ' save. When A1 keeps its own name, its row matches by bid first and passes.
            If x("bid").ToString = bid And bid <> "" Then r = x Else If x("xiangmuname").ToString = name Then Return "项目名称已存在！"
        Next
        If r Is Nothing Then
            ' The row being edited is gone since it was loaded. The save is refused instead of
            ' inserting it again.
            If bid <> "" Then Return "想要修改的内容已不存在！"
            r = tab.NewRow
            r("bid") = gllei.ts.GetRnd生成随机字符(Date.Now, 6, "0")
            r("zhangtao") = gllei.gShezhi公设置.G_zhangTao
            tab.Rows.Add(r)
        End If
        r("xiangmuname") = name
        r("bianmaguize") = guize规则
        ' Sends the added row as an insert or the changed row as an update.
        da.Update(tab)
        Return ""
    End Function

    ''' <summary>
    ''' Deletes a project that has no sub-items.
    ''' </summary>
    Public Function Del项目(ByVal bid As String) As String
        ' Sub-items point to their project through XiangMuName holding the project's bid, not its
        ' name.
        Dim zi As New SqlCommand("select count(*) from XiangMuMingXi where zhangtao=@zt and XiangMuName=@bid", gllei.GConn)
        zi.Parameters.AddWithValue("@zt", gllei.gShezhi公设置.G_zhangTao)
        zi.Parameters.AddWithValue("@bid", bid)
        Dim del As New SqlCommand("delete from zhangtaoxiangmu where zhangtao=@zt and bid=@bid", gllei.GConn)
        del.Parameters.AddWithValue("@zt", gllei.gShezhi公设置.G_zhangTao)
        del.Parameters.AddWithValue("@bid", bid)
        If gllei.GConn.State = ConnectionState.Closed Then gllei.GConn.Open()
        Try
            ' Returning from inside Try still runs Finally, so the connection is closed on a
            ' refusal as well.
            If CInt(zi.ExecuteScalar()) > 0 Then Return "该项目下有子项，不可以删除！"
            del.ExecuteNonQuery()
        Finally
            gllei.GConn.Close()
        End Try
        Return ""
    End Function

    Private Sub ShowList()
        ' Reloaded together with the list so that list indexes and bxtab rows stay aligned.
        bxtab = GetTab()
        ListBox1.Items.Clear()
        For Each r As DataRow In bxtab.Rows
            ListBox1.Items.Add(r("xiangmuname").ToString)
        Next
    End Sub

    Private Sub zhangtaoxiangmu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowList()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Nothing is selected, for example after ClearSelected, so there is no row to show.
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim r As DataRow = bxtab.Rows(ListBox1.SelectedIndex)
        bxbid = r("bid").ToString
        TextBox1.Text = r("xiangmuname").ToString
        TextBox2.Text = r("bianmaguize").ToString
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Clearing bxbid turns the next save into an add.
        bxbid = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        ListBox1.ClearSelected()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The name is trimmed inside Save项目, and the rule is trimmed here.
        Dim s As String = Save项目(bxbid, TextBox1.Text, Trim(TextBox2.Text))
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ShowList()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' With no project chosen there is nothing to delete.
        If bxbid = "" Then Exit Sub
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
        Dim s As String = Del项目(bxbid)
        If s <> "" Then MsgBox(s, MsgBoxStyle.Information, "提示") : Exit Sub
        ' Clears bxbid and the boxes so a later save cannot edit the deleted bid.
        ToolStripButton1_Click(sender, e)
        ShowList()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Close()
    End Sub
End Class
