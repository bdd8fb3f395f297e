Imports System.Data.SqlClient
''' <summary>
''' The engine behind TongYongData and the data classes of JiBenXinXi and the main program: one
''' table (MyTj.TabName) seen through MyTj.Where条件, with a unique id column, an optional code
''' column whose codes follow a coding rule such as "2,2,2,2" (level lengths), a name column and
''' lists of further columns. The values for a column list travel joined by "&lt;,&gt;|^" in the
''' order of the list. Add, Edit and Del return "" on success and a message otherwise.
''' </summary>
Public Class TongYong数据
    Private gllei As New gl.gl(True)
    Private bgset As New SetGrid.SetGrid
    Private zf As New TextSet.ZhiFu任意字符分段("<,>|^")
    Private fTag As New TextSet.ZhiFu任意字符分段(",|,")
    Public Enum hGet行中的值
        bid
        mText1
    End Enum
    Public Class Show对话框
        Public Fenji分级显示名称 As Boolean
        Public ShaiXuan筛选列 As String = ""
        Public TextLiename文本 As String = ""
        Public tabLieName数据 As String = ""
        Public fText非焦点显示列 As String = ""
        Public jText焦点显示列 As String = ""
        Public only只要末级 As Boolean
        Public showFrmText As String = ""
    End Class
    Public Class TiaoJian设置
        Public TabName, Where条件, WeiYiLie唯一列名, BianHaolie, BHGuiZe, NameLie, NameLie名称, XiangMuName项目名 As String
        Public buweikong不为空列名, buweikong不为空列名提示名称, Kekong可空列名, Shuzhi数值列名, BHMoJilie末级标志, upEdit修改时间列 As String
        Public keWubh可无编号, EditFM非末级可改 As Boolean
        Public W文本_SetGrid As String = ""
        Public S数据库_SetGrid As String = ""
        Public Show对话框值 As New Show对话框
    End Class
    Public MyTj As New TiaoJian设置
    ''' <summary>The unique id given to the row the last Add inserted.</summary>
    Public zjAddBid As String = ""
    Public Event Text_tag修改(ByVal NewTag As String, ByVal oldtag As String)
    Private TV As TreeView
    Private WithEvents bT As TextBox
    Private WithEvents bB As Button
    Private B_tabRow As DataRow

    Public Sub New(ByVal tab As String, ByVal where As String, ByVal bid As String, ByVal bh As String, ByVal bhGuiZe As String, _
            ByVal nameLie As String, ByVal nameLie名称 As String, ByVal xiangMuName As String, ByVal buweikong As String, ByVal buweikong提示 As String, _
            ByVal keWubh As Boolean, ByVal kekong As String, ByVal shuzhi As String, ByVal moJi As String, ByVal editFM As Boolean, _
            ByVal upEdit As String, ByVal sx刷新树 As Boolean)
        With MyTj
            .TabName = tab : .Where条件 = where : .WeiYiLie唯一列名 = bid : .BianHaolie = bh : .BHGuiZe = bhGuiZe
            .NameLie = nameLie : .NameLie名称 = nameLie名称 : .XiangMuName项目名 = xiangMuName
            .buweikong不为空列名 = buweikong : .buweikong不为空列名提示名称 = buweikong提示 : .keWubh可无编号 = keWubh
            .Kekong可空列名 = kekong : .Shuzhi数值列名 = shuzhi : .BHMoJilie末级标志 = moJi : .EditFM非末级可改 = editFM
            .upEdit修改时间列 = upEdit
        End With
        ' sx刷新树 is not read: the tree ShowTree drew follows Add, Edit and Del whatever it says,
        ' as the screens of TongYongData (which passes False) expect.
    End Sub

#Region "SQL"
    Private Function Tab(ByVal sql As String, ByVal ParamArray v() As String) As DataTable
        Dim t As New DataTable
        Dim ad As New SqlDataAdapter(gllei.NewCommand(sql, v))
        ad.Fill(t)
        Return t
    End Function
    Private Sub Zhi执行(ByVal sql As String, ByVal ParamArray v() As String)
        Dim c As SqlCommand = gllei.NewCommand(sql, v)
        If c.Connection.State = ConnectionState.Closed Then c.Connection.Open()
        c.ExecuteNonQuery()
    End Sub
    ''' <summary>The configured condition plus fj附加 (" and x=@p0"), as the text after "where".</summary>
    Private Function W(ByVal fj附加 As String) As String
        Return MyTj.TabName & " where " & GetWhereSqlForOr(MyTj.Where条件, fj附加)
    End Function
    ''' <summary>
    ''' A stored condition may hold "or", so it is bracketed before more terms join it with "and".
    ''' With no condition the leading "and" of the extra terms is dropped.
    ''' </summary>
    Public Function GetWhereSqlForOr(ByVal where As String, Optional ByVal fj附加 As String = "") As String
        If Trim(where) <> "" Then Return "(" & where & ")" & fj附加
        fj附加 = Trim(fj附加)
        If LCase(Microsoft.VisualBasic.Left(fj附加, 4)) = "and " Then fj附加 = Mid(fj附加, 5)
        If fj附加 = "" Then Return "1=1"
        Return fj附加
    End Function
#End Region

    Public Function Tab_Rrow(ByVal bid As String, Optional ByVal yt用条件 As Boolean = True) As DataTable
        If yt用条件 Then Return Tab("select * from " & W(" and " & MyTj.WeiYiLie唯一列名 & "=@p0"), bid)
        Return Tab("select * from " & MyTj.TabName & " where " & MyTj.WeiYiLie唯一列名 & "=@p0", bid)
    End Function
    ''' <summary>The row of this id, or Nothing. yt用条件 False finds it outside the configured condition too.</summary>
    Public Function Rrow(ByVal bid As String, Optional ByVal yt用条件 As Boolean = True) As DataRow
        Dim t As DataTable = Tab_Rrow(bid, yt用条件)
        If t.Rows.Count > 0 Then Return t.Rows(0)
        Return Nothing
    End Function
    Public Sub SetB_tabRow(ByVal bid As String)
        ' Edit compares a new code with the code of this row, as the caller loaded it.
        B_tabRow = Rrow(bid, False)
    End Sub
    Public Function GetAllTab(Optional ByVal only树表 As Boolean = False, Optional ByVal PanXu排序 As String = "", Optional ByVal bh编号长 As Integer = 0) As DataTable
        Dim lie As String = "*"
        ' only树表 reads just the columns a tree needs.
        If only树表 Then lie = Lian(Lian(Lian(MyTj.WeiYiLie唯一列名, MyTj.BianHaolie), MyTj.NameLie), MyTj.BHMoJilie末级标志)
        If PanXu排序 = "" Then PanXu排序 = If(MyTj.BianHaolie <> "", MyTj.BianHaolie, MyTj.WeiYiLie唯一列名)
        Dim t As DataTable = Tab("select " & lie & " from " & W("") & " order by " & PanXu排序)
        ' bh编号长 keeps only the codes of that length.
        If bh编号长 > 0 And MyTj.BianHaolie <> "" Then
            For i As Integer = t.Rows.Count - 1 To 0 Step -1
                If Len(t.Rows(i)(MyTj.BianHaolie).ToString) <> bh编号长 Then t.Rows.RemoveAt(i)
            Next
        End If
        Return t
    End Function
    Private Function Lian(ByVal a As String, ByVal b As String) As String
        If a = "" Then Return b
        If b = "" Then Return a
        Return a & "," & b
    End Function

#Region "编号规则"
    ''' <summary>The code of the level above bh by the coding rule, "" at the first level.</summary>
    Private Function ShangJi(ByVal bh As String) As String
        Dim chang As Integer = 0, shang As Integer = 0
        For i As Integer = 1 To gllei.ts.ZuShu(MyTj.BHGuiZe)
            chang += CInt(Val(gllei.ts.QuShu(MyTj.BHGuiZe, i)))
            If Len(bh) <= chang Then Exit For
            shang = chang
        Next
        Return Microsoft.VisualBasic.Left(bh, shang)
    End Function
    ''' <summary>"" when bh is as long as one level of the rule and its upper level exists.</summary>
    Private Function GuiZe规则检查(ByVal bh As String) As String
        If MyTj.BHGuiZe = "" Then Return ""
        Dim chang As Integer = 0
        For i As Integer = 1 To gllei.ts.ZuShu(MyTj.BHGuiZe)
            chang += CInt(Val(gllei.ts.QuShu(MyTj.BHGuiZe, i)))
            If Len(bh) = chang Then
                Dim sj As String = ShangJi(bh)
                If sj <> "" AndAlso Tab("select " & MyTj.WeiYiLie唯一列名 & " from " & W(" and " & MyTj.BianHaolie & "=@p0"), sj).Rows.Count = 0 Then
                    Return "上级编号 " & sj & " 不存在！"
                End If
                Return ""
            End If
        Next
        Return "编号 " & bh & " 不符合编码规则 " & MyTj.BHGuiZe
    End Function
    Private Function YouXiaJi有下级(ByVal bh As String) As Boolean
        If bh = "" Or MyTj.BianHaolie = "" Then Return False
        Return Tab("select " & MyTj.WeiYiLie唯一列名 & " from " & W(" and " & MyTj.BianHaolie & " like @p0 and " & MyTj.BianHaolie & "<>@p1"), bh & "%", bh).Rows.Count > 0
    End Function
    ''' <summary>Sets the leaf flag of the row with code bh: "1" has lower levels, "0" has none.</summary>
    Private Sub MoJi末级(ByVal bh As String)
        If bh = "" Or MyTj.BHMoJilie末级标志 = "" Then Exit Sub
        Zhi执行("update " & MyTj.TabName & " set " & MyTj.BHMoJilie末级标志 & "=@p0 where " & GetWhereSqlForOr(MyTj.Where条件, " and " & MyTj.BianHaolie & "=@p1"), If(YouXiaJi有下级(bh), "1", "0"), bh)
    End Sub
#End Region

#Region "Add Edit Del"
    Private Function JianCha检查(ByVal bid As String, ByVal bh As String, ByVal name As String, ByVal bu As String) As String
        If MyTj.BianHaolie <> "" Then
            If Trim(bh) = "" Then
                If Not MyTj.keWubh可无编号 Then Return "编号不可以为空！"
            Else
                Dim re As String = GuiZe规则检查(bh)
                If re <> "" Then Return re
                If Tab("select " & MyTj.WeiYiLie唯一列名 & " from " & W(" and " & MyTj.BianHaolie & "=@p0 and " & MyTj.WeiYiLie唯一列名 & "<>@p1"), bh, bid).Rows.Count > 0 Then
                    Return "编号 " & bh & " 已存在！"
                End If
            End If
        End If
        If MyTj.NameLie <> "" And Trim(name) = "" Then Return MyTj.NameLie名称 & "不可以为空！"
        For i As Integer = 1 To gllei.ts.ZuShu(MyTj.buweikong不为空列名)
            If Trim(zf.QuShu(bu, i)) = "" Then
                Dim ts As String = gllei.ts.QuShu(MyTj.buweikong不为空列名提示名称, i)
                Return If(ts <> "", ts, gllei.ts.QuShu(MyTj.buweikong不为空列名, i)) & "不可以为空！"
            End If
        Next
        Return ""
    End Function
    Private Sub Fu赋值(ByVal r As DataRow, ByVal lie As String, ByVal zhi As String)
        For i As Integer = 1 To gllei.ts.ZuShu(lie)
            Dim v As String = zf.QuShu(zhi, i)
            r(Trim(gllei.ts.QuShu(lie, i))) = If(v = "", DBNull.Value, CObj(v))
        Next
    End Sub
    Private Sub Tian填写(ByVal r As DataRow, ByVal bh As String, ByVal name As String, ByVal bu As String, ByVal ke As String, ByVal shuzhi As String)
        If MyTj.BianHaolie <> "" Then Fu赋值(r, MyTj.BianHaolie, bh)
        If MyTj.NameLie <> "" Then Fu赋值(r, MyTj.NameLie, name)
        Fu赋值(r, MyTj.buweikong不为空列名, bu)
        Fu赋值(r, MyTj.Kekong可空列名, ke)
        Fu赋值(r, MyTj.Shuzhi数值列名, shuzhi)
        If MyTj.upEdit修改时间列 <> "" Then r(MyTj.upEdit修改时间列) = Now
    End Sub
    ''' <summary>Writes the rows of t back through a command builder on the adapter that read them.</summary>
    Private Sub Bao保存(ByVal ad As SqlDataAdapter, ByVal t As DataTable)
        Dim cb As New SqlCommandBuilder(ad)
        ad.Update(t)
    End Sub
    Public Function Add(Optional ByVal bh As String = "", Optional ByVal name As String = "", Optional ByVal bu As String = "", Optional ByVal ke As String = "", _
            Optional ByVal shuzhi As String = "", Optional ByVal bidLie As String = "", Optional ByVal sj随机号后加字符 As String = "") As String
        Dim re As String = JianCha检查("", bh, name, bu)
        If re <> "" Then Return re
        If bidLie = "" Then bidLie = MyTj.WeiYiLie唯一列名
        Dim ad As New SqlDataAdapter(gllei.NewCommand("select * from " & MyTj.TabName & " where 1=0"))
        Dim t As New DataTable
        ad.Fill(t)
        Dim r As DataRow = t.NewRow
        zjAddBid = gllei.ts.GetRnd生成随机字符(Now, 6, "0", sj随机号后加字符)
        r(bidLie) = zjAddBid
        Tian填写(r, bh, name, bu, ke, shuzhi)
        If MyTj.BHMoJilie末级标志 <> "" Then r(MyTj.BHMoJilie末级标志) = "0"
        t.Rows.Add(r)
        Bao保存(ad, t)
        If MyTj.BianHaolie <> "" Then MoJi末级(ShangJi(bh))
        ShuaXin刷新()
        Return ""
    End Function
    Public Function Edit(ByVal bid As String, ByVal bh As String, ByVal name As String, ByVal bu As String, ByVal ke As String, ByVal shuzhi As String, Optional ByVal bidLie As String = "") As String
        If bidLie = "" Then bidLie = MyTj.WeiYiLie唯一列名
        Dim ad As New SqlDataAdapter(gllei.NewCommand("select * from " & W(" and " & bidLie & "=@p0"), bid))
        Dim t As New DataTable
        ad.Fill(t)
        If t.Rows.Count = 0 Then Return "想要修改的内容已不存在！"
        Dim r As DataRow = t.Rows(0)
        If Not MyTj.EditFM非末级可改 And MyTj.BHMoJilie末级标志 <> "" AndAlso r(MyTj.BHMoJilie末级标志).ToString = "1" Then Return "非末级不可以修改！"
        Dim re As String = JianCha检查(bid, bh, name, bu)
        If re <> "" Then Return re
        Dim yuanbh As String = ""
        If MyTj.BianHaolie <> "" Then
            yuanbh = r(MyTj.BianHaolie).ToString
            If B_tabRow IsNot Nothing AndAlso B_tabRow(bidLie).ToString = bid Then yuanbh = B_tabRow(MyTj.BianHaolie).ToString
            If bh <> yuanbh And YouXiaJi有下级(yuanbh) Then Return "有下级，编号不可以修改！"
        End If
        Tian填写(r, bh, name, bu, ke, shuzhi)
        Bao保存(ad, t)
        If bh <> yuanbh Then MoJi末级(ShangJi(yuanbh)) : MoJi末级(ShangJi(bh))
        B_tabRow = Nothing
        ShuaXin刷新()
        Return ""
    End Function
    ''' <summary>
    ''' f非未级可删除 lets a row with lower levels go; sy已使用 refuses a row in use. yuantext原text
    ''' is the text the caller showed for the row and names it in the messages.
    ''' </summary>
    Public Function Del(ByVal bid As String, Optional ByVal f非未级可删除 As Boolean = False, Optional ByVal bh As String = "", Optional ByVal sy已使用 As Boolean = False, Optional ByVal yuantext原text As String = "") As String
        If sy已使用 Then Return yuantext原text & " 已被使用，不可以删除！"
        Dim r As DataRow = Rrow(bid, True)
        If r Is Nothing Then Return yuantext原text & " 要删除的内容已不存在！"
        If bh = "" And MyTj.BianHaolie <> "" Then bh = r(MyTj.BianHaolie).ToString
        If Not f非未级可删除 And YouXiaJi有下级(bh) Then Return yuantext原text & " 有下级，不可以删除！"
        Zhi执行("delete from " & W(" and " & MyTj.WeiYiLie唯一列名 & "=@p0"), bid)
        If MyTj.BianHaolie <> "" Then MoJi末级(ShangJi(bh))
        ShuaXin刷新()
        Return ""
    End Function
#End Region

#Region "显示"
    Private Sub ShuaXin刷新()
        If TV IsNot Nothing Then ShowTree(TV)
    End Sub
    ''' <summary>Nodes "code name" with the id in Tag, each under the node of its upper-level code.</summary>
    Public Sub ShowTree(ByVal tv As TreeView)
        Me.TV = tv
        tv.Nodes.Clear()
        Dim jd As New Dictionary(Of String, TreeNode)
        For Each r As DataRow In GetAllTab(False, "", 0).Rows
            Dim bh As String = If(MyTj.BianHaolie <> "", r(MyTj.BianHaolie).ToString, "")
            Dim n As New TreeNode(Trim(bh & " " & If(MyTj.NameLie <> "", r(MyTj.NameLie).ToString, "")))
            n.Tag = r(MyTj.WeiYiLie唯一列名).ToString
            Dim sj As String = If(MyTj.BHGuiZe <> "", ShangJi(bh), "")
            If sj <> "" AndAlso jd.ContainsKey(sj) Then jd(sj).Nodes.Add(n) Else tv.Nodes.Add(n)
            If bh <> "" Then jd(bh) = n
        Next
    End Sub
    ''' <summary>Fills the grid with the S数据库_SetGrid columns under the W文本_SetGrid headers; column 0's Tag holds the id.</summary>
    Public Sub ShowGrid(ByVal g As FlexCell.Grid, Optional ByVal fj附加 As String = "")
        Dim s As String = MyTj.S数据库_SetGrid, wz As String = MyTj.W文本_SetGrid
        If s = "" Then s = Lian(MyTj.BianHaolie, MyTj.NameLie)
        If wz = "" Then wz = s
        Dim t As DataTable = Tab("select * from " & W(fj附加) & " order by " & If(MyTj.BianHaolie <> "", MyTj.BianHaolie, MyTj.WeiYiLie唯一列名))
        g.Cols = gllei.ts.ZuShu(s) + 1
        g.Rows = t.Rows.Count + 1
        For i As Integer = 1 To g.Cols - 1
            g.Cell(0, i).Text = Trim(gllei.ts.QuShu(wz, i))
        Next
        bgset.DataToGridcol(t, wz, s, g, 0, 1, MyTj.WeiYiLie唯一列名, "0", False)
    End Sub
    Private Function LieZhi(ByVal r As DataRow, ByVal lie As String) As String
        Dim s As String = ""
        For i As Integer = 1 To gllei.ts.ZuShu(lie)
            s = Trim(s & " " & r(Trim(gllei.ts.QuShu(lie, i))).ToString)
        Next
        Return s
    End Function
    Private Function jLie() As String
        If MyTj.Show对话框值.jText焦点显示列 <> "" Then Return MyTj.Show对话框值.jText焦点显示列
        Return If(MyTj.BianHaolie <> "", MyTj.BianHaolie, MyTj.NameLie)
    End Function
    Private Function fLie() As String
        Return If(MyTj.Show对话框值.fText非焦点显示列 <> "", MyTj.Show对话框值.fText非焦点显示列, MyTj.NameLie)
    End Function
    ''' <summary>
    ''' bid gives the tag "id,|,focus text,|,non-focus text"; mText1 the non-focus text, which with
    ''' Fenji分级显示名称 is the path of upper-level texts joined by fg分隔.
    ''' </summary>
    Public Function ShowFh返回内容(ByVal h As hGet行中的值, ByVal r As DataRow, Optional ByVal fg分隔 As String = "\") As String
        If r Is Nothing Then Return ""
        Dim f As String = LieZhi(r, fLie)
        If MyTj.Show对话框值.Fenji分级显示名称 And MyTj.BianHaolie <> "" And MyTj.BHGuiZe <> "" Then
            Dim sj As String = ShangJi(r(MyTj.BianHaolie).ToString)
            Do While sj <> ""
                Dim t As DataTable = Tab("select * from " & W(" and " & MyTj.BianHaolie & "=@p0"), sj)
                If t.Rows.Count = 0 Then Exit Do
                f = LieZhi(t.Rows(0), fLie) & fg分隔 & f
                sj = ShangJi(sj)
            Loop
        End If
        If h = hGet行中的值.mText1 Then Return f
        Return r(MyTj.WeiYiLie唯一列名).ToString & ",|," & LieZhi(r, jLie) & ",|," & f
    End Function
    ''' <summary>The first row whose focus, code, non-focus or name columns equal the text.</summary>
    Public Function FindTextToRow(ByVal FindText As String, Optional ByVal fj附加 As String = "") As DataRow
        If Trim(FindText) = "" Then Return Nothing
        Dim s As String = Lian(Lian(Lian(jLie, MyTj.BianHaolie), fLie), MyTj.NameLie)
        For i As Integer = 1 To gllei.ts.ZuShu(s)
            Dim lie As String = Trim(gllei.ts.QuShu(s, i))
            If lie <> "" Then
                Dim t As DataTable = Tab("select * from " & W(fj附加 & " and " & lie & "=@p0"), FindText)
                If t.Rows.Count > 0 Then Return t.Rows(0)
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>The picker: rows of the table under the given columns and headers; Nothing when cancelled.</summary>
    Public Function ShowForm(ByVal tabLie As String, ByVal textLie As String, Optional ByVal FindText As String = "") As DataRow
        If tabLie = "" Then tabLie = Lian(MyTj.BianHaolie, MyTj.NameLie) : textLie = ""
        Dim f As New Frm选择(GetAllTab(False, "", 0), tabLie, textLie, MyTj.Show对话框值.ShaiXuan筛选列, FindText)
        f.Text = If(MyTj.Show对话框值.showFrmText <> "", MyTj.Show对话框值.showFrmText, MyTj.XiangMuName项目名)
        If f.ShowDialog() = DialogResult.OK Then Return f.Row
        Return Nothing
    End Function
    Public Function GetTagZhi(ByVal Text As String, Optional ByVal Wei As Integer = 1) As String
        Return fTag.QuShu(Text, Wei)
    End Function
#End Region

#Region "绑定的 TextBox 与 Button"
    Private Sub Xie写(ByVal T As TextBox, ByVal r As DataRow)
        T.Tag = ShowFh返回内容(hGet行中的值.bid, r, "\")
        T.Text = ShowFh返回内容(hGet行中的值.mText1, r, "\")
        T.ForeColor = Color.Black
    End Sub
    Public Sub setTandB控件(ByVal T As TextBox, ByVal B As Button)
        bT = T
        bB = B
        If bT.Tag Is Nothing Then bT.Tag = ""
    End Sub
    Public Sub WbidTotext只写一个text(ByVal bid As String, ByVal T As TextBox)
        Xie写(T, If(bid <> "", Rrow(bid, False), Nothing))
    End Sub
    Public Sub Text直接显示已绑定信息(ByVal bid As String, Optional ByVal no不返加修改事件 As Boolean = False)
        If bT Is Nothing Then Exit Sub
        Dim old As String = CStr(bT.Tag)
        WbidTotext只写一个text(bid, bT)
        If Not no不返加修改事件 Then RaiseEvent Text_tag修改(CStr(bT.Tag), old)
    End Sub
    Private Sub bB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bB.Click
        Dim r As DataRow = ShowForm(MyTj.Show对话框值.tabLieName数据, MyTj.Show对话框值.TextLiename文本, If(CStr(bT.Tag) <> "", GetTagZhi(CStr(bT.Tag), 2), bT.Text))
        If r Is Nothing Then Exit Sub
        Dim old As String = CStr(bT.Tag)
        Xie写(bT, r)
        RaiseEvent Text_tag修改(CStr(bT.Tag), old)
    End Sub
    Private Sub bT_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles bT.Enter
        ' While focused the box shows the focus text; leaving it restores or looks up the text.
        If CStr(bT.Tag) <> "" Then bT.Text = GetTagZhi(CStr(bT.Tag), 2)
    End Sub
    Private Sub bT_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles bT.Leave
        Dim old As String = CStr(bT.Tag)
        If old <> "" AndAlso bT.Text = GetTagZhi(old, 2) Then bT.Text = GetTagZhi(old, 3) : Exit Sub
        Dim r As DataRow = FindTextToRow(Trim(bT.Text), "")
        If r Is Nothing Then
            bT.Tag = ""
            If Trim(bT.Text) <> "" Then bT.ForeColor = Color.Red
        Else
            Xie写(bT, r)
        End If
        If CStr(bT.Tag) <> old Then RaiseEvent Text_tag修改(CStr(bT.Tag), old)
    End Sub
#End Region
End Class

''' <summary>
''' The picker dialog of TongYong数据.ShowForm: a filter box over the search columns, the rows under
''' the given headers; OK, Enter or a double click returns the chosen row.
''' </summary>
Public Class Frm选择
    Inherits Form
    Public Row As DataRow
    Private WithEvents TextBox1 As New TextBox
    Private WithEvents Grid1 As New DataGridView
    Private WithEvents Button1 As New Button
    Private Button2 As New Button
    Private dv As DataView
    Private bShaiXuan As String

    Public Sub New(ByVal t As DataTable, ByVal tabLie As String, ByVal textLie As String, ByVal shaiXuan As String, ByVal FindText As String)
        Dim ts As New TextSet.TextSet
        dv = New DataView(t)
        bShaiXuan = If(shaiXuan <> "", shaiXuan, tabLie)
        Grid1.AutoGenerateColumns = False
        For i As Integer = 1 To ts.ZuShu(tabLie)
            Dim c As New DataGridViewTextBoxColumn
            c.DataPropertyName = Trim(ts.QuShu(tabLie, i))
            c.HeaderText = If(ts.QuShu(textLie, i) <> "", ts.QuShu(textLie, i), c.DataPropertyName)
            Grid1.Columns.Add(c)
        Next
        Grid1.DataSource = dv
        Grid1.Dock = DockStyle.Fill
        Grid1.ReadOnly = True
        Grid1.AllowUserToAddRows = False
        Grid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Grid1.MultiSelect = False
        TextBox1.Dock = DockStyle.Top
        Dim p As New Panel
        p.Dock = DockStyle.Bottom
        p.Height = 32
        Button1.Text = "确定"
        Button1.Left = 8 : Button1.Top = 4
        Button2.Text = "取消"
        Button2.Left = 96 : Button2.Top = 4
        Button2.DialogResult = DialogResult.Cancel
        p.Controls.Add(Button1)
        p.Controls.Add(Button2)
        Controls.Add(Grid1)
        Controls.Add(TextBox1)
        Controls.Add(p)
        AcceptButton = Button1
        CancelButton = Button2
        Size = New Size(520, 400)
        StartPosition = FormStartPosition.CenterParent
        TextBox1.Text = FindText
        ' A find text that matches nothing shows every row.
        If dv.Count = 0 Then TextBox1.Text = ""
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged
        Dim ts As New TextSet.TextSet
        Dim s As String = "", v As String = Replace(Replace(Replace(Replace(TextBox1.Text, "'", "''"), "[", "[[]"), "*", "[*]"), "%", "[%]")
        If Trim(v) <> "" Then
            For i As Integer = 1 To ts.ZuShu(bShaiXuan)
                Dim lie As String = Trim(ts.QuShu(bShaiXuan, i))
                If dv.Table.Columns.Contains(lie) Then s = s & If(s = "", "", " or ") & "Convert([" & lie & "], 'System.String') like '%" & v & "%'"
            Next
        End If
        dv.RowFilter = s
    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Grid1.CurrentRow Is Nothing Then Exit Sub
        Row = CType(Grid1.CurrentRow.DataBoundItem, DataRowView).Row
        DialogResult = DialogResult.OK
    End Sub
    Private Sub Grid1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Grid1.CellDoubleClick
        If e.RowIndex >= 0 Then Button1_Click(sender, e)
    End Sub
End Class
