''' <summary>
''' Keeps one module's data settings as rows of 属性/值/说明 in gbdata and drives a TongYong数据 instance
''' (bty) from them. A constructor first fills gbdata with one row per setting name, then
''' outer-joins the stored Shuxing/Zhi rows onto it and calls NewBTY. NewBTY builds bty on its first
''' call; after that it pushes every setting into bty.MyTj through NewCol, and writing any Col
''' repeats that push. Record editing goes through AddEditTab: Add or edit must come first to create
''' its single row, GBRow reads and writes that row, and update or del hand the values to bty and
''' mirror the change in the grid last passed to showGrid. The lookup functions query the configured
''' table directly, under the configured where condition.
''' </summary>
Public Class TongYongData
    '此数据要素为每个模块系统表里存一行数据，替代以前用固定过程形式提供数据
    '这样数据可在线管理
    'SX以列存，这样可与不同行区分，在从excel导入时，便于将空行过滤掉
    '主要是与 设置tongyong索引时，会有空行的存在了，否则生成的tab行数不对
    'zhi列多半是要区分的，名称将来，就用管理日期吧
    Private gbdata As New DataTable
    Private gllei As New gl.gl(True)
    Public WithEvents bty As TongYong数据
    Private biao表名 As String
    Private AddEditTab As DataTable

    Private bMoshi As Boolean '为1-add ,0为edit状态
    Private bbid As String
    Private WithEvents TV1 As New TreeView
    Private WithEvents G1 As New FlexCell.Grid
    Private bgset As New SetGrid.SetGrid
    ''' <summary>
    ''' Each value indexes one row of gbdata. The aliases after 特别数据列 reuse those numbers, so
    ''' sx属性.Name and sx属性.名称列 (both 5) read and write the same 名称列 setting.
    ''' </summary>
    Enum sx属性

        表名 = 0
        [Where] = 1
        Bid名称 = 2
        编号列名 = 3
        编号规则 = 4

        名称列 = 5
        名称列名称 = 6
        本项目名称 = 7
        不为空列名 = 8
        不为空列提示名 = 9
        可以没有编号 = 10

        可为空列名 = 11
        数值名称 = 12
        末级标志列名 = 13
        非末级可改 = 14
        最后修改时间列名 = 15

        ShowFrm数据列名称 = 16
        ShowFrm文本列名称 = 17
        ShowFrm筛选列 = 18
        Text非焦点显示列 = 19
        Text焦点显示列 = 20
        ShowFrm只要末级 = 21

        ShowFrm窗口名称 = 22
        text分级显示名称 = 23
        W文本_SetGrid = 24
        S数据库_SetGrid = 25
        特别数据列 = 26

        ' Names other screens use for the same settings.
        条件 = 1 : 特殊条件 = 26 : 保存的数据库列 = 1 : shuxing = 1 : zu = 1 : 员工 = 1 : 附条件 = 1 : relcol = 1 : tj条件 = 1 : 字段 = 1 : 两级目录列 = 1 : Filter = 1 : 规则名称 = 1
        Table = 0
        Bid = 2 : id = 2 : 显示用唯一值3 = 2 : 工号 = 2
        编号 = 3
        表 = 4 : 选择项目 = 4 : 值4 = 4 : 帮助前提条件 = 4 : BMBID = 4 : 编号新规则 = 4 : FXiang属性 = 4
        Name = 5 : 全名称 = 5 : 简称 = 5 : 显示用主要值8 = 5 : 显示返回值字段 = 5 : 表名Name = 5 : 表名称Name = 5
        名称 = 6 : Name1 = 6 : 表名Name1 = 6 : 表名称 = 6
        NameZhi = 7 : 项目附加内容 = 7 : 插入条件 = 7
        SSLie = 8 : SSzhi = 9 : FXiang无则增加列 = 11 : 数学列 = 12 : Mo机 = 13 : Shijian = 15
        项目名5 = 22 : 数据对应列 = 22
        关联关键字字段 = 26
        ' Settings of a storage rule with no column of their own above; stored under their own names.
        存储表名 = 27 : 账套列 = 28 : 主体列 = 29 : 日期列 = 30
        ' The table of a caller that names its item in 表名 (JianDanset简单设置); read as the table when set.
        单表 = 31
    End Enum
    ''' <summary>
    ''' Turns a property number into the 属性 text of its gbdata row. Values 0 to 26 are matched
    ''' explicitly, so any alias lands on the canonical name. Values 27 to 31 each have a single
    ''' enum name, so ToString in Case Else yields exactly the names appended to the list in
    ''' newgbdata; for example, 31 gives "单表".
    ''' </summary>
    Private Function GetSXName(ByVal sx As sx属性) As String
        Dim a As String = ""
        Select Case sx
            Case sx属性.表名
                a = "表名"
            Case sx属性.[Where]
                a = "where"
            Case sx属性.Bid名称
                a = "Bid名称"
            Case sx属性.编号列名
                a = "编号列名"
            Case sx属性.编号规则
                a = "编号规则"
            Case sx属性.名称列
                a = "名称列"
            Case sx属性.名称列名称
                a = "名称列名称"
            Case sx属性.本项目名称
                a = "本项目名称"
            Case sx属性.不为空列名
                a = "不为空列名"
            Case sx属性.不为空列提示名
                a = "不为空列提示名"
            Case sx属性.可以没有编号
                a = "可以没有编号"
            Case sx属性.可为空列名
                a = "可为空列名"
            Case sx属性.数值名称
                a = "数值名称"
            Case sx属性.末级标志列名
                a = "末级标志列名"
            Case sx属性.非末级可改
                a = "非末级可改"
            Case sx属性.最后修改时间列名
                a = "最后修改时间列名"
            Case sx属性.ShowFrm数据列名称
                a = "ShowFrm数据列名称"
            Case sx属性.ShowFrm文本列名称
                a = "ShowFrm文本列名称"
            Case sx属性.ShowFrm筛选列
                a = "ShowFrm筛选列"
            Case sx属性.Text非焦点显示列
                a = "Text非焦点显示列"
            Case sx属性.Text焦点显示列
                a = "Text焦点显示列"
            Case sx属性.ShowFrm只要末级
                a = "ShowFrm只要末级"
            Case sx属性.ShowFrm窗口名称
                a = "ShowFrm窗口名称"
            Case sx属性.text分级显示名称
                a = "text分级显示名称"
            Case sx属性.W文本_SetGrid
                a = "W文本_SetGrid"
            Case sx属性.S数据库_SetGrid
                a = "S数据库_SetGrid"
            Case sx属性.特别数据列
                a = "特别数据列"
            Case Else
                a = sx.ToString

        End Select
        Return a

    End Function
    ''' <summary>
    ''' Reads or writes the 值 cell of the gbdata row whose 属性 equals GetSXName(sx). Called with no
    ''' argument, it addresses the where condition.
    ''' </summary>
    Public Property Col(Optional ByVal sx As sx属性 = sx属性.[Where]) As String
        Get
            Dim c As String = ""
            c = gllei.FindTabGetColtext(gbdata, "属性", GetSXName(sx), "值")
            Return c
        End Get
        Set(ByVal Value As String)
            gllei.SetFindColEditCol(gbdata, "属性", GetSXName(sx), "值", Value)
            ' NewBTY runs after every store so the change reaches bty at once. On an instance
            ' without bty, the first write constructs bty from the settings held so far; later
            ' writes re-push all settings.
            NewBTY()
        End Set
    End Property
    
    Private Sub newgbdata()
        gbdata = gllei.GetNewDateTableStrOrDouble新表("属性,值,说明", "")
        ' Setting names in the order of their enum numbers 0 to 31. Each becomes a row with only
        ' 属性 filled, so every setting has a row for the join and for Col to find.
        Dim ss As String = "表名,where,Bid名称,编号列名,编号规则,名称列,名称列名称,本项目名称,不为空列名,不为空列提示名,可以没有编号,可为空列名,数值名称,末级标志列名,非末级可改,最后修改时间列名,ShowFrm数据列名称,ShowFrm文本列名称,ShowFrm筛选列,Text非焦点显示列,Text焦点显示列,ShowFrm只要末级,ShowFrm窗口名称,text分级显示名称,W文本_SetGrid,S数据库_SetGrid,特别数据列,存储表名,账套列,主体列,日期列,单表"
        Dim i, zus As Integer
        zus = gllei.ts.ZuShu(ss)
        ' ZuShu counts the names and QuShu takes the i-th, counting from 1.
        For i = 1 To zus
            Dim R As DataRow
            R = gbdata.NewRow
            R.Item("属性") = gllei.ts.QuShu(ss, i)
            gbdata.Rows.Add(R)
        Next i

    End Sub
    Public Sub NewBTY()
        If bty Is Nothing Then
            ' The table and record settings are positional constructor arguments. Text flags
            ' become Boolean through Val, so "1" gives True, while "", "0" or non-numeric text
            ' give False.
            bty = New TongYong数据(Tab表(), Me.Col(sx属性.[Where]), Me.Col(sx属性.Bid名称), Me.Col(sx属性.编号列名), Me.Col(sx属性.编号规则) _
                    , Me.Col(sx属性.名称列), Me.Col(sx属性.名称列名称), Me.Col(sx属性.本项目名称), Me.Col(sx属性.不为空列名), Me.Col(sx属性.不为空列提示名), (Val(Me.Col(sx属性.可以没有编号)) <> 0), Me.Col(sx属性.可为空列名), Me.Col(sx属性.数值名称), Me.Col(sx属性.末级标志列名), (Val(Me.Col(sx属性.非末级可改)) <> 0), Me.Col(sx属性.最后修改时间列名), False)
            ' The dialog and SetGrid settings are not constructor arguments, so they are assigned
            ' right after construction, with the same values NewCol assigns.
            bty.MyTj.Show对话框值.Fenji分级显示名称 = (Val(Me.Col(sx属性.text分级显示名称)) <> 0)
            bty.MyTj.Show对话框值.fText非焦点显示列 = Me.Col(sx属性.Text非焦点显示列)
            bty.MyTj.Show对话框值.jText焦点显示列 = Me.Col(sx属性.Text焦点显示列)
            bty.MyTj.Show对话框值.only只要末级 = (Val(Me.Col(sx属性.ShowFrm只要末级)) <> 0)
            bty.MyTj.Show对话框值.ShaiXuan筛选列 = Me.Col(sx属性.ShowFrm筛选列)
            bty.MyTj.Show对话框值.showFrmText = Me.Col(sx属性.ShowFrm窗口名称)
            bty.MyTj.Show对话框值.TextLiename文本 = Me.Col(sx属性.ShowFrm文本列名称)
            bty.MyTj.Show对话框值.tabLieName数据 = Me.Col(sx属性.ShowFrm数据列名称)
            bty.MyTj.W文本_SetGrid = Me.Col(sx属性.W文本_SetGrid)

            bty.MyTj.S数据库_SetGrid = Me.Col(sx属性.S数据库_SetGrid)

        Else
            ' bty already exists, so instead of rebuilding it, every current setting is copied
            ' onto its MyTj.
            NewCol()


        End If

    End Sub
    ''' <summary>
    ''' A non-empty 单表 overrides 表名; for example, 表名 "A" with 单表 "B" gives "B". Every query and
    ''' NewCol use this result.
    ''' </summary>
    Private Function Tab表() As String
        Return If(Me.Col(sx属性.单表) <> "", Me.Col(sx属性.单表), Me.Col(sx属性.表名))
    End Function
    ''' <summary>
    ''' Keeps bty.MyTj in step with gbdata. It assumes bty exists, which NewBTY guarantees before
    ''' calling it.
    ''' </summary>
    Public Sub NewCol()
        bty.MyTj.TabName = Tab表()
        bty.MyTj.Where条件 = Me.Col(sx属性.[Where])
        bty.MyTj.WeiYiLie唯一列名 = Me.Col(sx属性.Bid名称)
        bty.MyTj.BianHaolie = Me.Col(sx属性.编号列名)
        bty.MyTj.BHGuiZe = Me.Col(sx属性.编号规则)
        bty.MyTj.NameLie = Me.Col(sx属性.名称列)
        bty.MyTj.NameLie名称 = Me.Col(sx属性.名称列名称)
        bty.MyTj.XiangMuName项目名 = Me.Col(sx属性.本项目名称)
        bty.MyTj.buweikong不为空列名 = Me.Col(sx属性.不为空列名)
        bty.MyTj.buweikong不为空列名提示名称 = Me.Col(sx属性.不为空列提示名)
        bty.MyTj.keWubh可无编号 = (Val(Me.Col(sx属性.可以没有编号)) <> 0)
        bty.MyTj.Kekong可空列名 = Me.Col(sx属性.可为空列名)
        bty.MyTj.Shuzhi数值列名 = Me.Col(sx属性.数值名称)
        bty.MyTj.BHMoJilie末级标志 = Me.Col(sx属性.末级标志列名)
        bty.MyTj.EditFM非末级可改 = (Val(Me.Col(sx属性.非末级可改)) <> 0)
        bty.MyTj.upEdit修改时间列 = Me.Col(sx属性.最后修改时间列名)

        bty.MyTj.Show对话框值.Fenji分级显示名称 = (Val(Me.Col(sx属性.text分级显示名称)) <> 0)
        bty.MyTj.Show对话框值.fText非焦点显示列 = Me.Col(sx属性.Text非焦点显示列)
        bty.MyTj.Show对话框值.jText焦点显示列 = Me.Col(sx属性.Text焦点显示列)
        bty.MyTj.Show对话框值.only只要末级 = (Val(Me.Col(sx属性.ShowFrm只要末级)) <> 0)
        bty.MyTj.Show对话框值.ShaiXuan筛选列 = Me.Col(sx属性.ShowFrm筛选列)
        bty.MyTj.Show对话框值.showFrmText = Me.Col(sx属性.ShowFrm窗口名称)
        bty.MyTj.Show对话框值.TextLiename文本 = Me.Col(sx属性.ShowFrm文本列名称)
        bty.MyTj.Show对话框值.tabLieName数据 = Me.Col(sx属性.ShowFrm数据列名称)

        bty.MyTj.W文本_SetGrid = Me.Col(sx属性.W文本_SetGrid)
        bty.MyTj.S数据库_SetGrid = Me.Col(sx属性.S数据库_SetGrid)

    End Sub
    Sub showTree(ByVal tv As TreeView)
        bty.ShowTree(tv)
    End Sub
    ''' <summary>
    ''' Forwards to bty; like the other pass-through members, it needs bty to have been created by a
    ''' constructor or a Col write.
    ''' </summary>
    Public Function GetAllTab(Optional ByVal only树表 As Boolean = False, Optional ByVal PanXu排序 As String = "", Optional ByVal bh编号长 As Integer = 0)

        Return bty.GetAllTab(only树表, PanXu排序, bh编号长)

    End Function
    Public Sub showGrid(ByVal Grid As FlexCell.Grid)
        ' The grid is kept so that update and del can later add, refresh or remove its rows. Until
        ' showGrid runs, G1 is a new grid that is not shown anywhere.
        G1 = Grid
        bty.ShowGrid(Grid, "")


    End Sub
    ''' <summary>
    ''' Fetches stored settings rows in one of three ways. With a name and no in-memory table, it
    ''' queries datatab, doubling single quotes so the name stays a literal. With a table, it
    ''' filters that table by tabName. With no name, it returns all of datatab.
    ''' </summary>
    Public Function GetTab(ByVal Tabname As String, Optional ByVal ALLDataTab As DataTable = Nothing) As DataTable
        If Tabname <> "" Then
            If ALLDataTab Is Nothing Then
                Return gllei.GetDataTable("select * from datatab where tabName='" & Replace(Tabname, "'", "''") & "'")
            Else
                Return gllei.fintWhereTab返回条件表(ALLDataTab, "tabName", Tabname, 0)
            End If
        Else
            Return gllei.GetDataTable("select * from datatab")
        End If

    End Function

    ''' <summary>
    ''' With an empty name nothing is loaded and bty stays unset, without any message, so such an
    ''' instance must get its settings through Col before other members are used.
    ''' </summary>
    Public Sub New(Optional ByVal tabname As String = "")
        newgbdata()
        Dim tab As New DataTable
        '获取并连接 tab
        If tabname <> "" Then
            ' Passes gllei's shared table of settings rows; GetTab queries datatab only when that
            ' table is Nothing.
            tab = GetTab(tabname, gllei.G_TongYong通用表.gSJ所有对应数据)

        End If
        If tab.Rows.Count > 0 Then
            Dim L1, L2 As New gl.gl.LianJieBiao联接表结构
            L1.tab = gbdata
            L1.LianJieCol联接列 = "属性"
            L1.SelectCol返回文本列 = "说明"

            L2.tab = tab
            L2.LianJieCol联接列 = "Shuxing"
            L2.SelectCol返回文本列 = "Zhi"
            L2.SelectAsCol返回列别名 = "值"


            ' Joins gbdata on 属性 to the stored rows on Shuxing, bringing Zhi in as 值 and keeping
            ' 说明, then builds bty from the joined settings.
            gbdata = gllei.LJ_OUTERJoin联接(L1, L2)
            NewBTY()
        Else
            ' A name that matches no settings rows is reported; an empty name is not.
            If tabname <> "" Then
                MsgBox("new 中出错")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads the same way as the name-based constructor, but from a caller-supplied table whose key
    ''' and value column names default to shuxing and zhi.
    ''' </summary>
    Public Sub New(ByVal tab As DataTable, Optional ByVal sx属性列名 As String = "shuxing", Optional ByVal z值名 As String = "zhi")
        newgbdata()

        Dim tab_zhi属性表 As New DataTable
        tab_zhi属性表 = tab
        Dim L1, L2 As New gl.gl.LianJieBiao联接表结构
        If Not tab_zhi属性表 Is Nothing AndAlso tab_zhi属性表.Rows.Count > 0 Then

            L1.tab = gbdata
            L1.LianJieCol联接列 = "属性"
            L1.SelectCol返回文本列 = "说明"

            L2.tab = tab_zhi属性表
            L2.LianJieCol联接列 = sx属性列名
            L2.SelectCol返回文本列 = z值名
            L2.SelectAsCol返回列别名 = "值"


            gbdata = gllei.LJ_OUTERJoin联接(L1, L2)
            NewBTY()
        Else
            ' A Nothing table is skipped silently, while a table with no rows is reported.
            If Not tab Is Nothing Then
                MsgBox("tongyongdata 的new 中出错")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True when no where condition is set. Otherwise it returns True only if the table
    ''' from Tab表 has a row matching the condition; the query selects an id column, so the table
    ''' needs one.
    ''' </summary>
    Public Function Nothing当前where至少有一条值() As Boolean
        If Me.Col(sx属性.[Where]) <> "" Then
            Dim DD1 As New DataTable
            DD1 = gllei.GetDataTable("select  top 1 id from " & Tab表() & " where " & Me.Col(sx属性.[Where]))
            If DD1.Rows.Count > 0 Then Return True Else Return False
        Else
            Return True
        End If


    End Function
    Public Function FindTextToRow(ByVal FindText As String) As DataRow

        Return bty.FindTextToRow(FindText, "")

    End Function

    ''' <summary>
    ''' Reads or writes one column of the single row in AddEditTab. Without that row, reads give ""
    ''' and writes are dropped. Writing "" stores DBNull.
    ''' </summary>
    Public Property GBRow(ByVal C As String) As String
        Get
            If Not AddEditTab Is Nothing Then
                If AddEditTab.Rows.Count > 0 Then
                    Return AddEditTab.Rows(0).Item(C).ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Not AddEditTab Is Nothing Then
                If AddEditTab.Rows.Count > 0 Then
                    If Value <> "" Then
                        AddEditTab.Rows(0).Item(C) = Value
                    Else
                        AddEditTab.Rows(0).Item(C) = System.DBNull.Value
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Prepares a blank record for update: AddEditTab gets one empty row whose columns are the
    ''' configured id, number, name, required, optional, leaf-flag and modified-time columns.
    ''' </summary>
    Public Sub Add()
        AddEditTab = New DataTable
        Dim ss1, ss2 As String
        ss2 = ""
        Dim R1 As DataRow
        Dim zhi数值列 As String
        zhi数值列 = ""
        ss1 = Me.Col(sx属性.Bid名称)
        If Me.Col(sx属性.编号列名) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.编号列名)

        End If
        If Me.Col(sx属性.名称列) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.名称列)

        End If
        If Me.Col(sx属性.不为空列名) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.不为空列名)

        End If
        If Me.Col(sx属性.可为空列名) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.可为空列名)

        End If
        If Me.Col(sx属性.数值名称) <> "" Then
            zhi数值列 = Me.Col(sx属性.数值名称)
        End If
        If Me.Col(sx属性.末级标志列名) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.末级标志列名)

        End If
        If Me.Col(sx属性.最后修改时间列名) <> "" Then
            ss1 = ss1 & "," & Me.Col(sx属性.最后修改时间列名)

        End If
        ' The 数值名称 column is removed from the text list and passed separately below. For example,
        ' ss1 "bid,bh,name,je" with 数值名称 "je" becomes "bid,bh,name", and je is created through the
        ' second argument.
        If zhi数值列 <> "" Then ss1 = gllei.ts.del串内容(ss1, zhi数值列)

        AddEditTab = gllei.GetNewDateTableStrOrDouble新表(ss1, zhi数值列)
        R1 = AddEditTab.NewRow
        AddEditTab.Rows.Add(R1)
        ' bMoshi True makes the next update add rather than edit.
        bMoshi = True

    End Sub
    ''' <summary>
    ''' Loads an existing record into AddEditTab for GBRow and update. It returns a message for an
    ''' empty bid or a missing record; on success it returns Nothing, which VB's = treats as equal
    ''' to "".
    ''' </summary>
    Public Function edit(ByVal bid As String) As String
        '以bid编辑获取此记录所有内容
        If Trim(bid) = "" Then Return "没有指定系统编号bid"
        AddEditTab = New DataTable
        If Me.Col(sx属性.最后修改时间列名) = "" Then
            ' The flag tells Tab_Rrow whether a last-modified column is configured.
            AddEditTab = bty.Tab_Rrow(bid, False)
        Else
            AddEditTab = bty.Tab_Rrow(bid, True)
        End If

        If AddEditTab.Rows.Count = 0 Then
            Return "想要修改的内容已不存在！"
        Else
            bMoshi = False
        End If

    End Function

    ''' <summary>
    ''' Sends AddEditTab's row to bty, in add mode after Add and in edit mode after edit. One of
    ''' those must come first, since GetColText reads row 0 of AddEditTab. Returns "" on success or
    ''' bty's message.
    ''' </summary>
    Public Function update(Optional ByVal sj随机号后加字符 As String = "") As String
        '把指定的内容保持到相应的表里.，如果内容bid不为空，则是修改，否则为增加
        '返回：如果表空间增加到 指定的上限则返回 “空间不足”
        'bianhao Col_不为等于 col_
        Dim bh As String = GetColText(Me.Col(sx属性.编号列名))
        Dim Cname As String = GetColText(Me.Col(sx属性.名称列))
        Dim bu As String = GetColText(Me.Col(sx属性.不为空列名))
        Dim ke As String = GetColText(Me.Col(sx属性.可为空列名))
        Dim shuzhi As String = GetColText(Me.Col(sx属性.数值名称))
        Dim re As String = ""
        ' bMoshi starts False, so update without a prior Add takes the edit path.
        If bMoshi Then
            Dim ret As String
            ret = bty.Add(bh, Cname, bu, ke, shuzhi, Me.Col(sx属性.Bid名称), sj随机号后加字符)
            If ret <> "" Then
                re = ret
            Else
                ' The grid is mirrored only when a database-to-grid column mapping is set. The new
                ' row's column 0 Tag stores the id bty reports for the added record, which later
                ' edits and deletes search for.
                If Me.Col(sx属性.S数据库_SetGrid) <> "" And G1 IsNot Nothing Then
                    G1.Rows = G1.Rows + 1
                    bgset.DataToGridcol(AddEditTab, Col(sx属性.W文本_SetGrid), Col(sx属性.S数据库_SetGrid), G1, 0, G1.Rows - 1, Me.Col(sx属性.Bid名称), 0, False)
                    G1.Cell(G1.Rows - 1, 0).Tag = bty.zjAddBid
                End If

                Return ret
            End If

        Else
            ' The record's id is read back from AddEditTab, so an edit needs the id column filled,
            ' as the row loaded by edit provides.
            Dim mybid As String = GetColText(Me.Col(sx属性.Bid名称))
            If mybid = "" Then
                re = "没有指定 bxbid （数据库中的bid为空)"

            Else
                Dim ret As String
                ret = bty.Edit(mybid, bh, Cname, bu, ke, shuzhi, Me.Col(sx属性.Bid名称))
                If ret <> "" Then
                    re = ret
                Else
                    If Me.Col(sx属性.S数据库_SetGrid) <> "" And G1 IsNot Nothing Then
                        If G1.Rows > 1 Then
                            Dim gi As String = CStr(0)
                            Dim i As Integer
                            ' Scans from row 1 for the row whose column 0 Tag equals the id. If
                            ' none matches, gi stays "0" and the grid is left unchanged.
                            For i = 1 To G1.Rows - 1
                                If G1.Cell(i, 0).Tag = mybid Then
                                    gi = i
                                    Exit For
                                End If
                            Next i
                            If CDbl(gi) > 0 Then
                                bgset.DataToGridcol(AddEditTab, Col(sx属性.W文本_SetGrid), Col(sx属性.S数据库_SetGrid), G1, 0, CInt(gi), Me.Col(sx属性.Bid名称), 0, True)

                            End If
                        End If
                    End If
                    Return ret
                End If

            End If

        End If
        ' This line is reached only with a message, because the success branches return earlier.
        Return re

    End Function
    ''' <summary>
    ''' Deletes through bty and, on success, removes the grid row tagged with the id, using the same
    ''' search as update. Returns bty's message or "".
    ''' </summary>
    Function del(ByVal bid As String, Optional ByVal f非未级可删除 As Boolean = False, Optional ByVal bh As String = "", Optional ByVal sy已使用 As Boolean = False, Optional ByVal yuantext原text As String = "") As String
        'del（被删除内容bid,是否管非末级可删除,为编号列专用参数）
        Dim re As String = ""
        Dim ret As String
        ret = bty.Del(bid, f非未级可删除, bh, sy已使用, yuantext原text)
        If ret <> "" Then
            re = ret
        Else
            If Me.Col(sx属性.S数据库_SetGrid) <> "" And G1 IsNot Nothing Then
                If G1.Rows > 1 Then
                    Dim gi As String = CStr(0)
                    Dim i As Integer
                    For i = 1 To G1.Rows - 1
                        If G1.Cell(i, 0).Tag = bid Then
                            gi = i
                            Exit For
                        End If
                    Next i
                    If CDbl(gi) > 0 Then G1.RemoveItem(CInt(gi))

                End If
            End If
            re = ""
        End If
        Return re
    End Function

    ''' <summary>
    ''' Builds the value text for one or more comma-listed column names from row 0 of AddEditTab,
    ''' joining several values with "&lt;,&gt;|^". For example, "bh,name" holding "01" and "cash"
    ''' gives "01&lt;,&gt;|^cash".
    ''' </summary>
    Private Function GetColText(ByVal LieName As String) As String
        ' 处理 col列名（一列或几列），返回col列名的实在取值
        Dim c As Integer
        Dim Zus As Integer
        Dim re As String = ""
        If LieName = "" Then Return ""
        Zus = gllei.ts.ZuShu(LieName)
        For c = 1 To Zus
            If c = 1 Then
                re = AddEditTab.Rows(0).Item(gllei.ts.QuShu(LieName, c)).ToString
            Else
                re = re & "<,>|^" & AddEditTab.Rows(0).Item(gllei.ts.QuShu(LieName, c)).ToString

            End If
        Next c
        Return re

    End Function
    Public Sub Set控件(ByVal T As TextBox, ByVal B As Button)
        ' Hands the text box and button to bty; the Text_tag修改 events bty raises are relayed by
        ' this class.
        bty.setTandB控件(T, B)

    End Sub

    Public Function ShowForm(ByVal FindText As String) As DataRow
        ' Opens bty's selection form with the configured data and text column names and returns
        ' bty's row.
        Return bty.ShowForm(Me.Col(sx属性.ShowFrm数据列名称), Me.Col(sx属性.ShowFrm文本列名称), FindText)

    End Function
    ''' <summary>
    ''' Returns one column of the record with this id, searched in bty.MyTj's table under its where
    ''' condition. An empty Col falls back to name, and an empty id or no match gives "".
    ''' </summary>
    Public Function GetColZhi(ByVal bid As String, Optional ByVal Col As String = "name") As String
        GetColZhi = ""
        ' Any error, such as an unknown column, shows a message and leaves the result "".
        On Error GoTo L0
        If bid <> "" Then
            Dim dd As New DataTable
            ' Quotes in the id are doubled, and GetWhereSqlForOr combines the stored condition
            ' with the extra " and ..." clause.
            dd = gllei.GetDataTable("select top 1 * from " & Me.bty.MyTj.TabName & " where " & Me.bty.GetWhereSqlForOr(Me.bty.MyTj.Where条件, " and " & Me.bty.MyTj.WeiYiLie唯一列名 & "='" & Replace(bid, "'", "''") & "'"))
            If dd.Rows.Count > 0 Then
                If Col <> "" Then Return dd.Rows(0).Item(Col).ToString Else Return dd.Rows(0).Item("name").ToString
            End If
        End If
        Exit Function
L0:
        MsgBox("GetColZhi中，指定的col无效")
    End Function
    ''' <summary>
    ''' Runs the same query as GetColZhi but returns the whole row, or Nothing when the id is empty,
    ''' has no match, or the query fails.
    ''' </summary>
    Public Function GetRowForBid(ByVal bid As String) As DataRow

        On Error GoTo L0
        If bid <> "" Then
            Dim dd As New DataTable
            dd = gllei.GetDataTable("select top 1 * from " & Me.bty.MyTj.TabName & " where " & Me.bty.GetWhereSqlForOr(Me.bty.MyTj.Where条件, " and " & Me.bty.MyTj.WeiYiLie唯一列名 & "='" & Replace(bid, "'", "''") & "'"))
            If dd.Rows.Count > 0 Then
                Return dd.Rows(0)
            End If
        End If
        Exit Function
L0:
        MsgBox("GetRowForBid 中，指定的col无效")

    End Function
    Public Function GetRowFor编号(ByVal bh As String) As DataRow
        '根据编号获取相应行

        On Error GoTo L0
        If bh <> "" Then
            Dim dd As New DataTable
            ' Matches on the number column instead of the id column.
            dd = gllei.GetDataTable("select top 1 * from " & Me.bty.MyTj.TabName & " where " & Me.bty.GetWhereSqlForOr(Me.bty.MyTj.Where条件, " and " & Me.bty.MyTj.BianHaolie & "='" & Replace(bh, "'", "''") & "'"))
            If dd.Rows.Count > 0 Then
                Return dd.Rows(0)
            End If
        End If
        Exit Function
L0:
        MsgBox("GetRowFor编号 中，指定的col无效")

    End Function
    Public Function GetBidForName名称(ByVal name As String) As String
        '根据名称获取BID，目前没有对名称列添加not null，所以有可能找到多行符合名称的，这时，只能返回第一行对应的bid
        '未来看，如果有必要应按此对方法名称列做not null
        GetBidForName名称 = ""
        On Error GoTo L0
        If name <> "" Then
            Dim dd As New DataTable
            ' Only the first match is used; with "top 1" and no order, which row that is depends
            ' on the database.
            dd = gllei.GetDataTable("select top 1 * from " & Me.bty.MyTj.TabName & " where " & Me.bty.GetWhereSqlForOr(Me.bty.MyTj.Where条件, " and " & Me.bty.MyTj.NameLie & "='" & Replace(name, "'", "''") & "'"))
            If dd.Rows.Count > 0 Then
                Return dd.Rows(0).Item(Me.bty.MyTj.WeiYiLie唯一列名).ToString
            End If
        End If
        Exit Function
L0:
        MsgBox("GetBidFor编号 中，指定的col无效")

    End Function

    ''' <summary>
    ''' Resolves the number through GetRowFor编号, so the same where condition applies. Returns ""
    ''' when no row is found.
    ''' </summary>
    Public Function GetBidFor编号(ByVal Bh As String) As String
        On Error GoTo L0
        GetBidFor编号 = ""
        If Bh <> "" Then
            Dim DR As DataRow
            DR = GetRowFor编号(Bh)
            If Not DR Is Nothing Then
                Return DR.Item(Me.bty.MyTj.WeiYiLie唯一列名).ToString
            End If
        End If
        Exit Function
L0:
        MsgBox("GetBidFor编号 中，指定的col无效")
    End Function
    Public Function GetTagZhi(ByVal Text As String, Optional ByVal Wei As Integer = 1) As String
        '以 ",|," 为分隔符， 获取第n为的值
        Dim kdf As New TextSet.ZhiFu任意字符分段(",|,")
        Return kdf.QuShu(Text, Wei)
    End Function
    Event Text_tag修改(ByVal NewTag As String, ByVal oldtag As String)
    ''' <summary>
    ''' Re-raises bty's event with the same arguments, so users of this class can handle it without
    ''' reaching into bty.
    ''' </summary>
    Private Sub bty_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles bty.Text_tag修改
        RaiseEvent Text_tag修改(NewTag, oldtag)
    End Sub
    Public Sub Text直接显示已绑定信息(ByVal bid As String, Optional ByVal no不返加修改事件 As Boolean = False)
        bty.Text直接显示已绑定信息(bid, no不返加修改事件)
    End Sub
End Class
