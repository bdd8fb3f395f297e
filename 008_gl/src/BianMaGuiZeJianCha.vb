''' <summary>
''' 编码规则检查: a code rule such as "2,2,2,2" gives the length of each level's segment, so a level-1
''' code has 2 characters, a level-2 code 4 (its first 2 are the parent's code), and so on. Checks a
''' code against the rule and builds a tree from a table of codes ("bianhao name" nodes).
''' </summary>
Public Class BianMaGuiZeJianCha
    Dim gllei As New gl(False)
    ''' <summary>所在级: the level whose total length equals the code's length; 0 when none.</summary>
    Public Function SuoZaiJi(ByVal bh As String, ByVal guize规则 As String) As Integer
        If bh = "" Then Return 0
        For ji As Integer = 1 To gllei.ts.ZuShu(guize规则)
            If Val(gllei.ts.QuShu(guize规则, ji)) <= 0 Then Return 0
            If gllei.ts.oneTo1到指定位数值合计(guize规则, ji) = Len(bh) Then Return ji
        Next
        Return 0
    End Function
    ''' <summary>规则检查: True when the code's length ends a level of the rule.</summary>
    Public Function jiance规则检查(ByVal bh As String, ByVal guize规则 As String) As Boolean
        Return SuoZaiJi(bh, guize规则) > 0
    End Function
    ''' <summary>The code's part up to level ji (the code of its parent at that level).</summary>
    Public Function GetZhiDingWei(ByVal bh As String, ByVal guize规则 As String, ByVal ji As Integer) As String
        If ji <= 0 Then Return ""
        Return Strings.Left(bh, gllei.ts.oneTo1到指定位数值合计(guize规则, ji))
    End Function
    ''' <summary>末级: True when no other code in the table's column begins with this code.</summary>
    Public Function MoJi(ByVal bh As String, ByVal tab As DataTable, ByVal lie As String, ByVal guize规则 As String) As Boolean
        If bh = "" Then Return False
        For Each r As DataRow In tab.Rows
            Dim x As String = r.Item(lie).ToString
            If Len(x) > Len(bh) And x.StartsWith(bh, StringComparison.OrdinalIgnoreCase) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' 代码检测 before a save: "" when the code may be saved, else the reason. The code must fit the
    ''' rule and its parent must be in the table; when adding ("增") the code must be new.
    ''' </summary>
    Public Function DaiMaJianCe(ByVal tab As DataTable, ByVal bhlie As String, ByVal namelie As String, ByVal bh As String, _
    ByVal name As String, ByVal guize规则 As String, ByVal zeng增 As String) As String
        Dim ji As Integer = SuoZaiJi(bh, guize规则)
        If ji = 0 Then Return "编号" & bh & "不符合编码规则" & guize规则
        Dim shangji As String = GetZhiDingWei(bh, guize规则, ji - 1)
        Dim you上级 As Boolean = (shangji = "")
        For Each r As DataRow In tab.Rows
            Dim x As String = r.Item(bhlie).ToString
            If zeng增 = "增" And x.ToLower = bh.ToLower Then Return "编号已存在：" & bh & " " & r.Item(namelie).ToString
            If x.ToLower = shangji.ToLower Then you上级 = True
        Next
        If Not you上级 Then Return "上级编号不存在：" & shangji & "（" & name & "）"
        Return ""
    End Function
    ''' <summary>
    ''' Fills the tree from the table: each row whose code fits the rule within the first jishu levels
    ''' becomes the node "code name…" (the columns of namelie joined by spaces) under its parent's
    ''' node; rows with an empty code, or whose parent is not shown, are left out. The node's Tag holds
    ''' the columns of taglie joined by "||".
    ''' </summary>
    Public Sub bianmatotree(ByVal T As TreeView, ByVal tab As DataTable, ByVal bhlie As String, ByVal namelie As String, _
    ByVal guize规则 As String, ByVal jishu级数 As Integer, ByVal taglie As String)
        Dim nodes As New Dictionary(Of String, TreeNode)(StringComparer.OrdinalIgnoreCase)
        Dim v As DataView = New DataView(tab)
        v.Sort = bhlie
        For Each rv As DataRowView In v
            Dim bh As String = rv.Item(bhlie).ToString
            Dim ji As Integer = SuoZaiJi(bh, guize规则)
            If ji = 0 Or ji > jishu级数 Or nodes.ContainsKey(bh) Then Continue For
            Dim text As String = bh
            For i As Integer = 1 To gllei.ts.ZuShu(namelie)
                Dim s As String = rv.Item(gllei.ts.QuShu(namelie, i)).ToString
                If s <> "" Then text = text & " " & s
            Next
            Dim tag As String = ""
            For i As Integer = 1 To gllei.ts.ZuShu(taglie)
                If i > 1 Then tag = tag & "||"
                tag = tag & rv.Item(gllei.ts.QuShu(taglie, i)).ToString
            Next
            Dim nod As TreeNode
            If ji = 1 Then
                nod = T.Nodes.Add(text)
            Else
                Dim shangji As String = GetZhiDingWei(bh, guize规则, ji - 1)
                If Not nodes.ContainsKey(shangji) Then Continue For
                nod = nodes(shangji).Nodes.Add(text)
            End If
            nod.Tag = tag
            nodes.Add(bh, nod)
        Next
    End Sub
End Class
