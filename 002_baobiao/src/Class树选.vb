''' <summary>
''' The folder tree of 我的报表. Folders are rows of BaoBiaoWenJianJia (one user's, per account set);
''' a folder bid ends in "f", and its baobiao column lists the template bids put in it. The tree's
''' node names are the bids, so templates outside any folder stand at the root.
''' </summary>
Public Class Class树选
    Private gllei As New gl.gl(True)
    Private bMoBan As New MoBanAndZiBiao

    Private Function Folders(ByVal yonghu As String) As DataTable
        Return SqlTab("select bid,name,shangjibid,JianShu,baobiao from BaoBiaoWenJianJia where zhangtao=@p0 and yonghu=@p1 order by id", gllei.gShezhi公设置.G_zhangTao, yonghu)
    End Function

    Public Function GetRRowForBid(ByVal bid As String) As DataRow
        Dim t As DataTable = SqlTab("select * from BaoBiaoWenJianJia where bid=@p0", bid)
        If t.Rows.Count = 0 Then Return Nothing
        Return t.Rows(0)
    End Function

    ''' <summary>Fills the tree with the user's folders and the templates shared to the user.</summary>
    Public Sub Show我的报表(ByVal tree As TreeView, ByVal img As ImageList, ByVal yonghu As String)
        tree.Nodes.Clear()
        tree.ImageList = img
        Dim ft As DataTable = Folders(yonghu)
        Dim nodes As New Dictionary(Of String, TreeNode)
        For Each r As DataRow In ft.Rows
            nodes(r("bid").ToString) = New TreeNode(r("name").ToString, 0, 0) With {.Name = r("bid").ToString}
        Next
        For Each r As DataRow In ft.Rows
            Dim p As String = r("shangjibid").ToString
            If nodes.ContainsKey(p) Then nodes(p).Nodes.Add(nodes(r("bid").ToString)) Else tree.Nodes.Add(nodes(r("bid").ToString))
        Next
        Dim mb As DataTable = bMoBan.Get我的报表共享给我的表(yonghu)
        If mb Is Nothing Then Exit Sub
        Dim ii As Integer = If(img IsNot Nothing AndAlso img.Images.Count > 1, 1, 0)
        For Each r As DataRow In mb.Rows
            Dim n As New TreeNode(r("bianhao").ToString & " " & r("name").ToString, ii, ii) With {.Name = r("bid").ToString}
            Dim put As Boolean = False
            For Each f As DataRow In ft.Rows
                If InStr("," & f("baobiao").ToString & ",", "," & r("bid").ToString & ",") > 0 Then
                    nodes(f("bid").ToString).Nodes.Add(n)
                    put = True
                    Exit For
                End If
            Next
            If Not put Then tree.Nodes.Add(n)
        Next
    End Sub

    ''' <summary>A new folder under shangji (root when empty); the node joins the tree.</summary>
    Public Function NewAdd(ByVal name As String, ByVal shangji As String, ByVal JianShu As String, ByVal beizhu As String, ByVal tree As TreeView) As String
        If Trim(name) = "" Then Return "文件夹名称不可以为空"
        If shangji <> "" And Not shangji.EndsWith("f") Then Return "只可以在文件夹中新建文件夹"
        Dim bid As String = Format(Now, "yyyyMMddHHmmssfff") & CInt(Rnd() * 999).ToString("000") & "f"
        SqlExec("insert into BaoBiaoWenJianJia (bid,zhangtao,yonghu,name,shangjibid,JianShu,baobiao) values (@p0,@p1,@p2,@p3,@p4,@p5,'')", bid, gllei.gShezhi公设置.G_zhangTao, gllei.gShezhi公设置.G_yonghu, name, shangji, JianShu)
        If tree IsNot Nothing Then
            Dim n As New TreeNode(name, 0, 0) With {.Name = bid}
            Dim p() As TreeNode = tree.Nodes.Find(shangji, True)
            If shangji <> "" And p.Length > 0 Then p(0).Nodes.Add(n) Else tree.Nodes.Add(n)
        End If
        Return ""
    End Function

    ''' <summary>Renames a folder or moves it under another; JianShu changes only when gaiJianShu.</summary>
    Public Function edit(ByVal bid As String, ByVal name As String, ByVal shangji As String, ByVal JianShu As String, ByVal gaiJianShu As Boolean) As String
        If GetRRowForBid(bid) Is Nothing Then Return "要修改的文件夹已不存在"
        If shangji = bid Then Return "文件夹不可以放入自身"
        If gaiJianShu Then
            SqlExec("update BaoBiaoWenJianJia set name=@p1,shangjibid=@p2,JianShu=@p3 where bid=@p0", bid, name, shangji, JianShu)
        Else
            SqlExec("update BaoBiaoWenJianJia set name=@p1,shangjibid=@p2 where bid=@p0", bid, name, shangji)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Puts a template into a folder (taking it out of the user's other folders); an empty folder
    ''' bid only takes it out, back to the root.
    ''' </summary>
    Public Function Editadd增加或减少报表到文件(ByVal wenjian As String, ByVal mobanbid As String) As String
        If wenjian <> "" AndAlso GetRRowForBid(wenjian) Is Nothing Then Return "目标文件夹已不存在"
        For Each r As DataRow In Folders(gllei.gShezhi公设置.G_yonghu).Rows
            Dim l As New List(Of String)(r("baobiao").ToString.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries))
            Dim had As Boolean = l.Remove(mobanbid)
            If r("bid").ToString = wenjian Then l.Add(mobanbid) : had = True
            If had Then SqlExec("update BaoBiaoWenJianJia set baobiao=@p1 where bid=@p0", r("bid").ToString, String.Join(",", l))
        Next
        Return ""
    End Function

    ''' <summary>Deletes a folder; its sub-folders and templates go to the root.</summary>
    Public Function Delfile文件夹(ByVal bid As String) As String
        If GetRRowForBid(bid) Is Nothing Then Return "要删除的文件夹已不存在"
        SqlExec("update BaoBiaoWenJianJia set shangjibid='' where shangjibid=@p0", bid)
        SqlExec("delete from BaoBiaoWenJianJia where bid=@p0", bid)
        Return ""
    End Function

    ''' <summary>Moves the child nodes of a node to the tree's root.</summary>
    Public Sub Nod指定节点加入tree的根(ByVal nod As TreeNode, ByVal tree As TreeView)
        While nod.Nodes.Count > 0
            Dim n As TreeNode = nod.Nodes(0)
            n.Remove()
            tree.Nodes.Add(n)
        End While
    End Sub
End Class
