' Manages report templates (rows of BaoBiaoName) and their sub-tables (rows of BaoBiaoZiBiao) for
' the current account set. It loads template rows, creates and deletes sub-tables, lists them in a
' FlexCell grid, opens a template file together with its saved cell data, and exports sub-tables
' to Excel in batches. A family of qx… permission checks reads per-user flags from the shared bxt
' field, so a caller must load bxt.GText with the template's quanxian text before calling them, as
' del子表 and c创建子表 do. Sub-table conditions are stored in savewhere as "item=value;" pairs. Ys约束查询
' and Ys单元格约束查询 expand a user's default saved items into every combination of such pairs and turn
' them into SQL filters.
Imports System.Windows.Forms
Imports TextSet
Imports TextSet.ZhiFu任意字符分段
Imports TextSet.XMLfast类似

Public Class MoBanAndZiBiao
    ''' <summary>
    ''' Shared instance whose gShezhi公设置 supplies the current zhangtao and user id used in almost
    ''' every query below; its ts member does the list splitting (ZuShu for a count, QuShu for the
    ''' n-th item, 1-based).
    ''' </summary>
    Private gllei As New gl.gl(True)
    ''' <summary>
    ''' Replaced in New by data built from the "报表系统表名设置" configuration; showMoBanTree sets a filter
    ''' on it and draws it into a TreeView.
    ''' </summary>
    Private bMBtabTy As New TongYong.TongYongData("")
    ''' <summary>
    ''' Used by every permission check for the "账套报表管理员" role test, which grants each right outright
    ''' before any template-level rule is looked at.
    ''' </summary>
    Private byh As New JiBenXinXi.YongHu("")
    ''' <summary>
    ''' Holds the quanxian text of the template currently being checked. The qx… methods read
    ''' per-user properties such as "可以建立子表" from it, so they answer for whichever template was
    ''' loaded last.
    ''' </summary>
    Public bxt As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    ''' <summary>
    ''' Default indexed property keyed by template bid. It reads or writes the savefanwei column of
    ''' that template's BaoBiaoName row in the current account set. That column is the range list
    ''' later used by Opensj显示数据打开.
    ''' </summary>
    Default Public Property set有效显示范围(ByVal bid As String) As String
        Get
            Dim t As String = ""
            ' An empty bid or a missing row both yield "", which callers treat as "no range
            ' restriction".
            If bid <> "" Then
                Dim s As New gl.shuju数据控制
                s.Begin("BaoBiaoName ", "bid='" & zy转义(bid) & "' and Zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
                If s.Count > 0 Then
                    t = s.row("savefanwei").ToString
                Else

                End If
            Else

            End If
            Return t
        End Get
        Set(ByVal v As String)
            Dim s As New gl.shuju数据控制
            ' Unlike Get, the setter does not test for an empty bid. It writes only when a
            ' matching row is found and silently does nothing otherwise.
            s.Begin("BaoBiaoName ", "bid='" & zy转义(bid) & "' and Zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
            If s.Count > 0 Then
                s.row("savefanwei") = v
                s.update()
            Else

            End If
        End Set
    End Property
    ''' <summary>
    ''' 表内容区域设置的数字范围的结构
    ''' </summary>
    Structure fanwei
        ''' <summary>
        ''' Inclusive row and column bounds of one rectangular range; an all-zero value covers only
        ''' cell (0,0).
        ''' </summary>
        Dim row1 As Integer
        Dim row2 As Integer
        Dim col1 As Integer
        Dim col2 As Integer
    End Structure
    ''' <summary>
    ''' Parses one range text into bounds. A text with a single ":"-part gives all four bounds from
    ''' the same cell. Otherwise the first part supplies row1 and col1 and the second part supplies
    ''' row2 and col2. For example, "A1:B3" has two parts, so row1 and col1 come from "A1" and row2
    ''' and col2 from "B3". An empty text returns the zeroed structure.
    ''' </summary>
    Public Function GetFanWei数字范围(ByVal textfanwei As String) As fanwei
        Dim t As fanwei
        If textfanwei <> "" Then
            ' 格式为： A1:B3 | F1:D7
            Dim bb As New yonghubaobiao("", "", "", False)
            Dim bfen As New ZhiFu任意字符分段(":")
            ' ZuShu counts the ":"-separated parts. One part means a single-cell range, so the
            ' same text feeds all four bounds.
            If bfen.ZuShu(textfanwei) = 1 Then
                t.row1 = bb.Getfanweizhi范围号(textfanwei, yonghubaobiao.Selecton.row1)
                t.row2 = bb.Getfanweizhi范围号(textfanwei, yonghubaobiao.Selecton.row2)
                t.col1 = bb.Getfanweizhi范围号(textfanwei, yonghubaobiao.Selecton.col1)
                t.col2 = bb.Getfanweizhi范围号(textfanwei, yonghubaobiao.Selecton.col2)
            Else
                t.row1 = bb.Getfanweizhi范围号(bfen.QuShu(textfanwei, 1), yonghubaobiao.Selecton.row1)
                t.row2 = bb.Getfanweizhi范围号(bfen.QuShu(textfanwei, 2), yonghubaobiao.Selecton.row2)
                t.col1 = bb.Getfanweizhi范围号(bfen.QuShu(textfanwei, 1), yonghubaobiao.Selecton.col1)
                t.col2 = bb.Getfanweizhi范围号(bfen.QuShu(textfanwei, 2), yonghubaobiao.Selecton.col2)
            End If

        End If
        Return t
    End Function

    ''' <summary>
    ''' 判定是否在指定范围内
    ''' </summary>
    Public Function jc检测是否在范围内(ByVal Row As Integer, ByVal Col As Integer, ByVal TextFanwei As String) As Boolean
        ' Returns True when the cell lies inside any range of the list. An empty list means no
        ' restriction and also returns True. Each list item is parsed by GetFanWei数字范围 and tested
        ' inclusively on both axes. The loop stops at the first range that contains the cell, so t
        ' is False only when every range misses.
        Dim t As Boolean
        If TextFanwei = "" Then
            t = True
        Else
            ' 联运分割符分离后是数字，汉字中的，在此不考虑
            '数字范围(比如在起始范围中有的)，在分割字符分段中是没有的 都有几个分段
            Dim szcound As Integer = gllei.ts.ZuShu(TextFanwei)
            For iii As Integer = 1 To szcound
                Dim Fanwei As fanwei = GetFanWei数字范围(gllei.ts.QuShu(TextFanwei, iii))
                ' 行范围及列的范围
                If Row >= Fanwei.row1 And Row <= Fanwei.row2 And Col >= Fanwei.col1 And Col <= Fanwei.col2 Then
                    t = True
                    Exit For
                Else
                    t = False

                End If
            Next
        End If
        Return t
    End Function

    ''' <summary>
    ''' 在指定的TreeView内显示模板清单
    ''' </summary>
    Public Sub showMoBanTree(ByVal T As System.Windows.Forms.TreeView, Optional ByVal zt As String = "", Optional ByVal TiXi As String = "")
        ' An empty account set falls back to the current one.
        If zt = "" Then zt = gllei.gShezhi公设置.G_zhangTao
        ' With no system given, the tree is only emptied. Otherwise the tree data is filtered to
        ' this account set and system before showTree redraws it.
        If TiXi = "" Then
            T.Nodes.Clear()
        Else
            Me.bMBtabTy.Col(TongYong.TongYongData.sx属性.两级目录列) = "zhangtao='" & zy转义(zt) & "' and xitong='" & zy转义(TiXi) & "'"
            Me.bMBtabTy.showTree(T)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one sub-table and returns "" on success or when the user declines the prompt, or a
    ''' message otherwise. The order is: load the sub-table row and its template row, load bxt from
    ''' the template, check the permission, refuse a table marked "已完成", confirm with the user, and
    ''' delete the record. Only after the record delete succeeds does it notify dependent tables,
    ''' delete the cell data, remove the grid row and delete the attached files.
    ''' </summary>
    Public Function del子表(ByVal zibiaoBid As String, Optional ByVal grid As FlexCell.Grid = Nothing) As String
        Dim t As String = ""
        If zibiaoBid = "" Then
            t = "没有指定要删除的内容"
        Else

            Dim aZibiaoRow As DataRow = Getzibiaorow(zibiaoBid)
            Dim amobanrow As DataRow
            ' A missing sub-table row and a missing template each return their own message before
            ' any permission check runs.
            If aZibiaoRow Is Nothing = False Then
                amobanrow = Me.GetMoBanRow(aZibiaoRow("mobanbid").ToString)
                If amobanrow Is Nothing = False Then

                Else
                    t = "指定的子表模板已不存在!"
                    Return t
                End If
            Else
                t = "要删除的表已不存在，可能已被删除"
                Return t
            End If
            ' 2008 08 31 add 
            Me.bxt.GText = amobanrow("quanxian").ToString   ' 用户在当前模板中的权限
            If Me.qx当前用户创新子表的权限(amobanrow) = False Then
                t = "你没有权限对表当模板为""" & amobanrow("bianhao").ToString & " " & amobanrow("name").ToString & """的子表进行删除。"
                Return t
            End If
            ' Finished tables cannot be deleted here, whatever rights the user has.
            If aZibiaoRow("ZhuangTai") = "已完成" Then
                t = "要删除的表状态为""已完成""，不可以进行删除！"
                Return t
            End If
            ' Answering No returns the still-empty t, so callers cannot tell a cancel from a
            ' success by the return value.
            If MsgBox("真的要删除吗？", vbYesNo + vbInformation, "提示") = MsgBoxResult.Yes Then

            Else
                Return t
            End If
            Dim bu As New TongYong.TongYongData("")
            ' Builds the same TongYongData view over the "报表系统子数据表" configuration that c创建子表 uses,
            ' filtered to this template, so create and delete act on the same records.
            bu = New TongYong.TongYongData(bu.GetTab("报表系统子数据表", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
            bu.Col(TongYong.TongYongData.sx属性.两级目录列) = "mobanbid='" & zy转义(aZibiaoRow("mobanbid").ToString) & "'"
            ' bu.del returns an empty string on success. Any other text is passed back and nothing
            ' else is removed.
            Dim tmpStr As String = bu.del(zibiaoBid)
            If tmpStr <> "" Then
                t = tmpStr
            Else
                ' The notification reads BeiQuShuJiLu from the in-memory row, so it still works
                ' after the record is gone.
                Me.tz通知(aZibiaoRow)
                ' 删除子表中的数据 2008 08 28 add 
                gllei.SQLdel("delete " & GetBaoBiaoShuJuName(aZibiaoRow("mobanbid").ToString) & " where baobiaoBid='" & zy转义(aZibiaoRow("mobanbid").ToString) & "' and tiaoJian='" & zy转义(aZibiaoRow("savewhere").ToString) & "'")
                '  2008 08 28 add 
                If grid Is Nothing = False Then
                    ' The row removed is the grid's current selection, so the caller must have the
                    ' deleted sub-table selected. A locked grid is unlocked only for the delete
                    ' and then locked again.
                    If grid.Locked = True Then
                        grid.Locked = False
                        grid.Range(grid.Selection.FirstRow, 0, grid.Selection.FirstRow, grid.Cols - 1).DeleteByRow()
                        grid.Locked = True
                    Else
                        grid.Range(grid.Selection.FirstRow, 0, grid.Selection.FirstRow, grid.Cols - 1).DeleteByRow()
                    End If

                End If
                ' 2008 08 28 删除指定类别指定、指定bid的所有文件 add 
                Dim tf As New gl.filesave文件系统窗体(gllei.gShezhi公设置.G_zhangTao, "", "", "报表系统子表中的附加文件", zibiaoBid, "", False)
                tf.bxfilelei.DelRow删("", zibiaoBid)
            End If
        End If
        Return t
    End Function
    ''' <summary>
    ''' Marks every sub-table listed in this row's BeiQuShuJiLu (except the row itself) as needing a
    ''' refresh. For each listed row it sets shifougengxin to "需要刷新", adds "bid name" of this table
    ''' to XiaShuBiaoGengXin when not already present, and stamps EndGengXingShijian. Unlike the
    ''' rest of the class, the bids reach SQL as parameters.
    ''' </summary>
    Private Sub tz通知(ByVal bZiBiaoRow As DataRow)
        ' 通知他人，其子表需要更新
        If bZiBiaoRow Is Nothing Then Exit Sub
        Dim tmpStr As String = bZiBiaoRow("BeiQuShuJiLu").ToString
        If tmpStr <> "" Then
            Dim szcound As Integer = Me.gllei.ts.ZuShu(tmpStr)
            Dim wheresring As String = ""
            Dim canshu As New List(Of String)
            For iii As Integer = 1 To szcound
                Dim ttt As String = gllei.ts.QuKongQian(gllei.ts.QuShu(tmpStr, iii))
                ' Skipping its own bid keeps a table from flagging itself when it appears in its
                ' own list.
                If ttt <> bZiBiaoRow("bid").ToString Then
                    If wheresring = "" Then
                        ' The parameter name uses canshu.Count before the Add below, so "@p0"
                        ' pairs with canshu(0) and so on. For example, a list holding A, B and the
                        ' table's own bid gives "bid=@p0 or bid=@p1" with values A and B.
                        wheresring = "bid=@p" & canshu.Count.ToString & " "
                    Else
                        wheresring &= " or bid=@p" & canshu.Count.ToString
                    End If
                    canshu.Add(gllei.ts.QuKongQian(gllei.ts.QuShu(tmpStr, iii)))

                End If
            Next
            If wheresring <> "" Then
                ' id is selected so the SqlCommandBuilder can generate the UPDATE used by
                ' bb.Update; the builder needs a key column in the select list.
                Dim bb As New SqlClient.SqlDataAdapter("select shifougengxin,XiaShuBiaoGengXin,id,EndGengXingShijian from BaoBiaoZiBiao  where " & wheresring, Conn)
                For ppp As Integer = 0 To canshu.Count - 1
                    bb.SelectCommand.Parameters.AddWithValue("@p" & ppp.ToString, canshu(ppp))
                Next
                Dim cc As New SqlClient.SqlCommandBuilder(bb)
                Dim dt As New DataTable
                ' The connection is opened only if needed. It is closed after the update whether
                ' or not any rows were found.
                If Conn.State <> ConnectionState.Open Then Conn.Open()
                bb.Fill(dt)
                If dt.Rows.Count > 0 Then
                    For iii As Integer = 0 To dt.Rows.Count - 1
                        dt.Rows(iii)("shifougengxin") = "需要刷新"
                        dt.Rows(iii)("XiaShuBiaoGengXin") = Me.gllei.ts.AddTextTo串中无就增加(dt.Rows(iii)("XiaShuBiaoGengXin").ToString, bZiBiaoRow("bid") & " " & bZiBiaoRow("name").ToString)
                        dt.Rows(iii)("EndGengXingShijian") = gllei.ts.GetRnd生成随机字符(Date.Now, 6, "0")
                    Next
                End If
                If Conn.State <> ConnectionState.Open Then Conn.Open()
                bb.Update(dt)
                Conn.Close()
            End If
        End If


    End Sub


    ''' <summary>
    ''' Creates a sub-table of a template and returns "" when the dialog is cancelled, a message
    ''' when a check fails, or the result of bu.update. The template must exist, must not be stopped
    ''' (tingyong "1"), and the user must pass qx当前用户创新子表的权限. The zb创建子表 dialog then supplies the
    ''' name (gyes) and the condition text (GtiaoJian). The new row starts as "未写入", and the grid is
    ''' then reloaded.
    ''' </summary>
    Public Function c创建子表(ByVal MoBanBid As String, ByVal grid As FlexCell.Grid, ByVal show刷新时的条件 As String) As String
        ' 创建子表 选择已有的模板，创建及选择条件 创建
        ' 并将创建的表自动创建表，及将表的bid,规则都写入子表的key中
        Dim t As String = ""
        If MoBanBid = "" Then
            t = "无效的模板指定"
        Else
            Dim hanshu As New zb创建子表
            hanshu.MoBanRow = GetMoBanRow(MoBanBid)
            If hanshu.MoBanRow Is Nothing Then
                t = "模板不存在"
                Return t
            End If
            If hanshu.MoBanRow Is Nothing = False Then
                '  再加下边功能验证
                If hanshu.MoBanRow("tingyong").ToString = "1" Then
                    t = "选择的模板表已被创建者停用！不可以再增另子表。"
                    Return t
                End If
                ' 2008 08 31  add 
                Me.bxt.GText = hanshu.MoBanRow("quanxian").ToString   ' 用户在当前模板中的权限
                If Me.qx当前用户创新子表的权限(hanshu.MoBanRow) = False Then
                    t = "你没有权限对 """ & hanshu.MoBanRow("bianhao").ToString & " " & hanshu.MoBanRow("name").ToString & """ 进行操作"
                    Return t
                End If
                hanshu.ShowDialog()
                ' An empty gyes means the dialog produced no name and is treated as a cancel.
                If hanshu.gyes <> "" Then
                    ' 为子表建立数据及，子表的内容写入数据库中
                    '   创建子表
                    Dim bu As New TongYong.TongYongData("")
                    bu = New TongYong.TongYongData(bu.GetTab("报表系统子数据表", gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
                    bu.Col(TongYong.TongYongData.sx属性.两级目录列) = "mobanbid='" & zy转义(MoBanBid) & "'"
                    ' One timestamp is used for both edit and creation time, so a fresh table
                    ' shows the same value in both.
                    Dim indatetime As DateTime = gllei.GetTime()
                    bu.Add()
                    bu.GBRow("xitong") = hanshu.MoBanRow("xitong").ToString
                    bu.GBRow("mobanbid") = MoBanBid
                    bu.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
                    bu.GBRow("name") = hanshu.gyes
                    ' savewhere is the "item=value;" condition text that later links the sub-table
                    ' to its cell data and is matched by Ys约束查询.
                    bu.GBRow("savewhere") = hanshu.GtiaoJian
                    bu.GBRow("endEditTime") = indatetime
                    bu.GBRow("ChuanJianTime") = indatetime
                    bu.GBRow("XiuGaiRenBid") = gllei.gShezhi公设置.G_yonghu
                    bu.GBRow("XiuGairenName") = gllei.gShezhi公设置.G_YongHuName
                    ' "未写入" tables are skipped by PiLiang批量导出同一模板的子表 as having nothing to export.
                    bu.GBRow("ZhuangTai") = "未写入"
                    ' The template's file version is copied only when set, so the column keeps its
                    ' default otherwise.
                    If hanshu.MoBanRow("filebanben").ToString <> "" Then
                        bu.GBRow("filebanben") = hanshu.MoBanRow("filebanben").ToString
                    End If
                    Dim tmpStr As String = ""
                    tmpStr = bu.update()

                    ' 此处刷新grid
                    If grid Is Nothing = False Then
                        ' Reloads the whole list with no selection column and no row limit. It
                        ' reuses the caller's condition text as the existing conditions for
                        ' Ys约束查询.
                        showgrid(MoBanBid, grid, False, 0, show刷新时的条件)

                    End If
                    t = tmpStr

                Else
                    Return t
                End If
            Else
                Return t
            End If
        End If
        Return t
    End Function
    ''' <summary>
    ''' Builds a SELECT over the template's cell-data table for one cell, limited to the condition
    ''' combinations the user may see. TiaoJian has columns 项目 and 值, Cell is a cell address,
    ''' PaiXu排序列 is appended verbatim, and fujiacuan附加串约束 adds extra allowed pairs. It returns ""
    ''' when the template row, TiaoJian, quanxian, tiaoJianxiangmu or the cell address is empty or
    ''' invalid.
    ''' </summary>
    Public Function Ys单元格约束查询(ByVal MoBanBidRow As DataRow, ByVal TiaoJian As DataTable, ByVal Cell As String, Optional ByVal PaiXu排序列 As String = "", Optional ByVal fujiacuan附加串约束 As String = "") As String
        '  约束+限制索引
        Dim t As String = ""
        If MoBanBidRow Is Nothing Then Return t
        If TiaoJian Is Nothing Then Return t
        If TiaoJian.Rows.Count = 0 Then Return t

        Dim quanxian As String = MoBanBidRow("quanxian").ToString
        If quanxian = "" Then

            t = ""
        Else

            Dim stab As New TextSet.XMLfast类似(quanxian, "|<|>|#|;", "|#>>")
            ' The user's "默认保存项" property in the template's quanxian text is a list of
            ' "item&value" pairs that this user is limited to.
            Dim yiyoujishu As String = stab.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
            If fujiacuan附加串约束 <> "" Then
                yiyoujishu = gllei.ts.AddTextto串1中增加串2(yiyoujishu, fujiacuan附加串约束)
            End If
            Dim tj As String
            tj = MoBanBidRow("tiaoJianxiangmu").ToString
            If tj = "" Then
                t = ""
                Return t
            End If
            '  对一有多转换
            If InStr(tj, "&") > 0 Then

                Dim xx As Integer = gllei.ts.ZuShu(tj)
                For iii As Integer = 1 To xx
                    If InStr(gllei.ts.QuShu(tj, iii), "&") > 0 Then
                        yiyoujishu = Me.gllei.ts.AddTextTo串中无就增加(yiyoujishu, gllei.ts.QuShu(tj, iii))
                    End If
                Next
            End If
            Dim bao As New yonghubaobiao("", "", "", False)
            Dim myLie As String = bao.getRC(Cell, 1)
            Dim myhang As String = bao.getRC(Cell, 0)
            ' getRC yields a number of 0 or less for an unusable address, and then no query is
            ' built.
            If myLie <= 0 Or myhang <= 0 Then
                Return ""
            End If
            Dim TableName As String = GetBaoBiaoShuJuName(MoBanBidRow("bid").ToString)
            Dim tss As String
            ' With no allowed pairs, TiaoJian itself becomes one condition string. An empty value
            ' becomes "项目=%;" and switches the match to LIKE. For example, rows 部门=A and 类别=""
            ' give "部门=A;类别=%;", matched with tiaoJian like, so any 类别 value qualifies.
            If yiyoujishu = "" Then
                ' 只有最终约束,最后才有查找值
                Dim whss As String = ""
                Dim Have额外约束 As Boolean = False
                For iii As Integer = 0 To TiaoJian.Rows.Count - 1
                    If TiaoJian.Rows(iii)("值").ToString = "" Then
                        If whss = "" Then
                            whss = TiaoJian.Rows(iii)("项目").ToString & "=%;"
                            Have额外约束 = True
                        Else
                            whss &= TiaoJian.Rows(iii)("项目").ToString & "=%;"
                            Have额外约束 = True
                        End If

                    Else
                        If whss = "" Then
                            whss = TiaoJian.Rows(iii)("项目").ToString & "=" & TiaoJian.Rows(iii)("值").ToString & ";"
                        Else
                            whss &= TiaoJian.Rows(iii)("项目").ToString & "=" & TiaoJian.Rows(iii)("值").ToString & ";"
                        End If
                    End If
                Next
                If Have额外约束 = False Then
                    '      ＝
                    t = "select * from " & TableName & " where zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian='" & zy转义(whss) & "' and row=" & myLie & " and   col=" & myhang & " " & PaiXu排序列
                Else
                    ' like
                    t = "select * from " & TableName & " where zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian like '" & zy转义(whss) & "' and row=" & myLie & " and   col=" & myhang & " " & PaiXu排序列
                End If
            Else
                ' The user has allowed pairs. Each item named in tiaoJianxiangmu collects its
                ' allowed values, and the code then builds every combination of them as
                ' "item=value;" strings, one SELECT per combination, joined by UNION.
                tss = ""
                ' 当有附加约束条件 例 1&2&3 )
                Dim nowYiYou As String = MoBanBidRow("tiaoJianxiangmu").ToString
                ' 将A1 A2  = 可分解转为实际对应的值
                Dim nowsjwhere As String = ""
                ' Rows of TiaoJian that carry a value become "项目&值" pairs, joined by commas, the
                ' same shape as the user's list, so bgetJS计算出一个约束最小值 can merge them.
                For iii As Integer = 0 To TiaoJian.Rows.Count - 1
                    If TiaoJian.Rows(iii)("值").ToString <> "" Then
                        If nowsjwhere = "" Then
                            nowsjwhere = TiaoJian.Rows(iii)("项目").ToString & "&" & TiaoJian.Rows(iii)("值").ToString
                        Else
                            nowsjwhere &= "," & TiaoJian.Rows(iii)("项目").ToString & "&" & TiaoJian.Rows(iii)("值").ToString
                        End If

                    End If
                Next
                '   将当前已有约束与所有约束进行最后匹配（也就是匹配出最新与旧的约束结合起来的约束 ）
                Dim oldyiyoujishu As String = yiyoujishu
                If nowsjwhere <> "" Then
                    yiyoujishu = Me.bgetJS计算出一个约束最小值(MoBanBidRow("tiaoJianxiangmu").ToString, nowsjwhere, yiyoujishu)
                    ' An empty merge result means the merge found nothing to combine, and the
                    ' user's own list is kept.
                    If yiyoujishu = "" Then
                        ' 可以不用
                        yiyoujishu = oldyiyoujishu
                    End If
                End If
                '    己有可以 用字段(&)= 》1&2&3&6&7
                Dim szcound1 As Integer = gllei.ts.ZuShu(nowYiYou)
                Dim szcound2 As Integer = gllei.ts.ZuShu(yiyoujishu)
                Dim fenduan As New ZhiFu任意字符分段("&")
                ' Arrays are sized count+1 and used from index 1 to match the 1-based item
                ' positions.
                Dim tjname(szcound1) As String
                For iii As Integer = 1 To szcound1
                    tjname(iii) = fenduan.QuShu(gllei.ts.QuShu(nowYiYou, iii), 1)
                Next
                Dim tjzhi(szcound1) As String
                ' For each allowed pair, the value after "&" is added to the slot of the item
                ' named before "&". For example, pairs 部门&A, 部门&B and 类别&1 fill 部门 with "A,B" and
                ' 类别 with "1".
                For iii As Integer = 1 To szcound2
                    For uuu As Integer = 1 To szcound1
                        If tjname(uuu) = fenduan.QuShu(gllei.ts.QuShu(yiyoujishu, iii), 1) Then
                            tjzhi(uuu) = gllei.ts.AddTextTo串中无就增加(tjzhi(uuu), Trim(fenduan.QuShu(gllei.ts.QuShu(yiyoujishu, iii), 2)))
                        End If
                    Next
                Next
                Dim zhisz(szcound1) As Integer
                For iii As Integer = 1 To szcound1
                    ' An item with no allowed value keeps zhisz at 0, which selects the wildcard
                    ' branch below.
                    If tjzhi(iii) <> "" Then
                        zhisz(iii) = gllei.ts.ZuShu(tjzhi(iii))
                    Else
                        tjzhi(iii) = 0
                    End If
                Next
                Dim Have额外约束 As Boolean = False
                Dim zuhwhere As String = ""
                For iii As Integer = 1 To szcound1
                    Dim xolzei As String
                    ' An item with several values multiplies the combinations built so far,
                    ' because each existing combination is repeated once per value. Continuing the
                    ' example, after 部门 the list holds "部门=A;" and "部门=B;", and 类别 then appends
                    ' "类别=1;" to each.
                    If zhisz(iii) > 1 Then
                        Have额外约束 = True
                        If zuhwhere = "" Then
                            ' 为首次合并的值，而不是追加
                            xolzei = ""
                            For lllz As Integer = 1 To zhisz(iii)
                                If xolzei = "" Then
                                    xolzei = tjname(iii) & "=" & gllei.ts.QuShu(tjzhi(iii), lllz) & ";"
                                Else
                                    xolzei &= "," & tjname(iii) & "=" & gllei.ts.QuShu(tjzhi(iii), lllz) & ";"
                                End If
                            Next
                            zuhwhere = xolzei
                        Else
                            ' 追加
                            Dim zzzzw As Integer = gllei.ts.ZuShu(zuhwhere)
                            Dim tzhizu(zzzzw) As String
                            For gg As Integer = 1 To zzzzw
                                tzhizu(gg) = gllei.ts.QuShu(zuhwhere, gg)
                            Next
                            Dim zbbdfdddzcv As String = ""
                            For uuu As Integer = 1 To zzzzw
                                For hhff As Integer = 1 To zhisz(iii)
                                    If zbbdfdddzcv = "" Then
                                        zbbdfdddzcv = tzhizu(uuu) & tjname(iii) & "=" & gllei.ts.QuShu(tjzhi(iii), hhff) & ";"
                                    Else
                                        zbbdfdddzcv &= "," & tzhizu(uuu) & tjname(iii) & "=" & gllei.ts.QuShu(tjzhi(iii), hhff) & ";"
                                    End If
                                Next
                            Next

                            zuhwhere = zbbdfdddzcv
                        End If
                    ElseIf zhisz(iii) = 0 Then
                        Have额外约束 = True
                        If zuhwhere = "" Then
                            Dim tanhaoss As String = ""
                            tanhaoss = tjname(iii) & "=" & "%" & ";"
                            zuhwhere = tanhaoss
                        Else
                            ' 追加 
                            Dim tgggg As Integer = gllei.ts.ZuShu(zuhwhere)
                            Dim zuhzzzz(tgggg) As String
                            For asa As Integer = 1 To tgggg
                                zuhzzzz(asa) = gllei.ts.QuShu(zuhwhere, asa)
                            Next
                            Dim xxzzzcnzxcvx As String = ""
                            For aaddd As Integer = 1 To tgggg
                                If xxzzzcnzxcvx = "" Then
                                    xxzzzcnzxcvx = zuhzzzz(aaddd) & tjname(iii) & "=" & "%" & ";"
                                Else
                                    xxzzzcnzxcvx &= "," & zuhzzzz(aaddd) & tjname(iii) & "=" & "%" & ";"
                                End If
                            Next
                            zuhwhere = xxzzzcnzxcvx
                        End If
                    Else
                        ' A single-valued item appends its one value to every combination without
                        ' adding new ones.
                        If zuhwhere = "" Then
                            Dim dangezhi As String = ""
                            dangezhi = tjname(iii) & "=" & tjzhi(iii) & ";"
                            zuhwhere = dangezhi
                        Else
                            Dim xxxx As Integer = gllei.ts.ZuShu(zuhwhere)
                            Dim cphen(xxxx) As String
                            For abc As Integer = 1 To xxxx
                                cphen(abc) = gllei.ts.QuShu(zuhwhere, abc)
                            Next
                            Dim zbbb As String = ""
                            For ege As Integer = 1 To xxxx
                                If zbbb = "" Then
                                    zbbb = cphen(ege) & tjname(iii) & "=" & tjzhi(iii) & ";"
                                Else
                                    zbbb &= "," & cphen(ege) & tjname(iii) & "=" & tjzhi(iii) & ";"
                                End If
                            Next
                            zuhwhere = zbbb
                        End If
                    End If
                Next
                '   分解
                Dim czcao As Integer = gllei.ts.ZuShu(zuhwhere)
                Dim nzv(czcao) As String
                For hhh As Integer = 1 To czcao
                    nzv(hhh) = gllei.ts.QuShu(zuhwhere, hhh)
                Next
                tss = ""
                ' Any multi-valued or wildcard item makes every combination a LIKE test; otherwise
                ' exact equality is used.
                If Have额外约束 = True Then
                    For hhh As Integer = 1 To czcao

                        If tss = "" Then
                            tss = "select * from " & TableName & " where zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian like '" & zy转义(nzv(hhh)) & "' and row=" & myLie & " and   col=" & myhang & " "
                        Else
                            tss &= " UNION  select * from " & TableName & " where  zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian like '" & zy转义(nzv(hhh)) & "' and row=" & myLie & " and   col=" & myhang & " "
                        End If
                    Next

                Else
                    For hhh As Integer = 1 To czcao
                        If tss = "" Then
                            tss = "select * from " & TableName & " where  zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian='" & zy转义(nzv(hhh)) & "' and row=" & myLie & " and   col=" & myhang & " "
                        Else
                            tss &= "UNION select * from " & TableName & " where  zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "' and baobiaoBid='" & zy转义(MoBanBidRow("bid").ToString) & "' and tiaoJian='" & zy转义(nzv(hhh)) & "' and row=" & myLie & " and   col=" & myhang & " "
                        End If
                    Next
                End If
                ' The order clause is appended once at the end, after the last UNION part, so it
                ' orders the combined result.
                t = tss & PaiXu排序列
            End If
        End If
        Return t
    End Function
    ''' <summary>
    ''' Merges a new set of "item&amp;value" pairs (yiYou) with the user's stored pairs (NowSet),
    ''' using the template's item list Yuan. Pairs with empty values are dropped first, and if
    ''' nothing remains NowSet is returned as is. Items that NowSet constrains are gathered in
    ''' Newjia. For each such item the stored and new pairs are compared through jian减1后的2, and the
    ''' chosen pairs are joined with wwwx, the new pairs whose items are derived from Newjia and
    ''' Yuan by the same routine.
    ''' </summary>
    Private Function bgetJS计算出一个约束最小值(ByVal Yuan As String, ByVal yiYou As String, ByVal NowSet As String) As String
        Dim t As String = ""
        Dim ffen As New ZhiFu任意字符分段("&")
        Dim bszcound As Integer = gllei.ts.ZuShu(yiYou)
        Dim changingS As String = ""
        For iii As Integer = 1 To bszcound
            If ffen.QuShu(gllei.ts.QuShu(yiYou, iii), 2) <> "" Then
                ' 条件取值为""的过滤
                changingS = gllei.ts.AddTextTo串中无就增加(changingS, gllei.ts.QuShu(yiYou, iii))
            End If
        Next
        yiYou = changingS
        If yiYou = "" Then
            t = NowSet
            Return t
        End If
        Dim yuanSzCound As Integer = gllei.ts.ZuShu(Yuan)
        Dim yuanChangingS As String = ""
        ' When Yuan holds "item&value" entries, it is reduced to the distinct item names so it can
        ' be compared with the item part of each pair.
        If InStr(Yuan, "&") > 0 Then
            For iii As Integer = 1 To yuanSzCound
                If yuanChangingS = "" Then
                    yuanChangingS = ffen.QuShu(gllei.ts.QuShu(Yuan, iii), 1)
                Else
                    yuanChangingS = gllei.ts.AddTextTo串中无就增加(yuanChangingS, ffen.QuShu(gllei.ts.QuShu(Yuan, iii), 1))
                End If
            Next
            Yuan = yuanChangingS
        End If

        Dim Newjia As String = ""
        Dim SZjiSZCounf As Integer = gllei.ts.ZuShu(NowSet)
        Dim szcound As Integer = gllei.ts.ZuShu(Yuan)
        ' Newjia collects each template item that appears as the item of at least one pair in
        ' NowSet.
        For iii As Integer = 1 To szcound
            Dim pzstd As String = gllei.ts.QuShu(Yuan, iii)
            For bbt As Integer = 1 To SZjiSZCounf
                Dim bf As String = ""
                bf = gllei.ts.QuShu(NowSet, bbt)
                If InStr(bf, "&") > 0 Then
                    If pzstd = ffen.QuShu(bf, 1) Then
                        Newjia = gllei.ts.AddTextTo串中无就增加(Newjia, ffen.QuShu(bf, 1))
                    End If
                End If
            Next
        Next
        Dim FFFCV As String = gllei.ts.jian减1后的2(Newjia, Yuan)
        Dim bbszcound As Integer = gllei.ts.ZuShu(yiYou)
        Dim cva(bbszcound) As String
        For kkb As Integer = 1 To bbszcound
            cva(kkb) = gllei.ts.QuShu(yiYou, kkb)
        Next


        Dim wwwx As String = ""
        ' wwwx gathers the new pairs whose item is in FFFCV, and those pairs are then taken out of
        ' yiYou through jian减1后的2.
        If FFFCV <> "" Then
            Dim cszccxcc As Integer = gllei.ts.ZuShu(FFFCV)
            For jjjc As Integer = 1 To cszccxcc
                Dim vvvx As String = gllei.ts.QuShu(FFFCV, jjjc)
                For hhcc As Integer = 1 To bbszcound
                    If ffen.QuShu(cva(hhcc), 1) = vvvx Then
                        wwwx = gllei.ts.AddTextTo串中无就增加(wwwx, cva(hhcc))
                    End If
                Next
            Next
        End If
        yiYou = gllei.ts.jian减1后的2(wwwx, yiYou)
        ' With nothing left to compare, or no item that the stored list constrains, the stored
        ' list is the result; wwwx is still joined on at the end.
        If yiYou = "" Then
            yiYou = NowSet
        ElseIf Newjia = "" Then
            ' 已有已有
            yiYou = NowSet
        Else
            Dim yiyoucvCound As Integer = gllei.ts.ZuShu(yiYou)
            Dim FFddd As String = ""

            Dim yvyvTab As New DataTable
            yvyvTab = gllei.GetNewDateTableStrOrDouble新表("列名,系统,用户,值", "")
            Dim toocound As Integer = gllei.ts.ZuShu(Newjia)
            ' One table row per constrained item holds the stored pairs (系统) and the new pairs
            ' (用户) for that item, so each item is settled on its own.
            For iii As Integer = 1 To toocound
                Dim bbbg As String = gllei.ts.QuShu(Newjia, iii)
                Dim cgbee As DataRow = yvyvTab.NewRow
                Dim dxxx As String = ""
                For uuu As Integer = 1 To SZjiSZCounf
                    If ffen.QuShu(gllei.ts.QuShu(NowSet, uuu), 1) = bbbg Then
                        dxxx = gllei.ts.AddTextTo串中无就增加(dxxx, gllei.ts.QuShu(NowSet, uuu))
                        If dxxx <> "" Then cgbee("系统") = dxxx
                    End If
                Next

                dxxx = ""
                For uuu As Integer = 1 To yiyoucvCound
                    If ffen.QuShu(gllei.ts.QuShu(yiYou, uuu), 1) = bbbg Then
                        dxxx = gllei.ts.AddTextTo串中无就增加(dxxx, gllei.ts.QuShu(yiYou, uuu))
                        If dxxx <> "" Then cgbee("用户") = dxxx
                    End If
                Next
                yvyvTab.Rows.Add(cgbee)
            Next
            ' 得到相减的值，及原保存值
            For iii As Integer = 1 To toocound
                ' When the new set has no pair for an item, the stored pairs for it are kept
                ' unchanged.
                If yvyvTab.Rows(iii - 1)("用户").ToString <> "" Then
                    Dim fddgf As String = gllei.ts.jian减1后的2(yvyvTab.Rows(iii - 1)("系统").ToString, yvyvTab.Rows(iii - 1)("用户").ToString)
                    If fddgf <> "" Then
                        ' 表示有相同者，应当保存为相减
                        Dim gfgpo As String = ""
                        ' 相减后的结果，在YvYVTab("用户") 和123值里
                        gfgpo = gllei.ts.jian减1后的2(fddgf, yvyvTab.Rows(iii - 1)("用户").ToString)
                        If gfgpo <> "" Then
                            yvyvTab.Rows(iii - 1)("值") = gfgpo

                        Else
                            ' 无相同，只保存新的
                            yvyvTab.Rows(iii - 1)("值") = yvyvTab.Rows(iii - 1)("系统")

                        End If
                    Else
                        '  没有相同的，则只保存用户 的
                        yvyvTab.Rows(iii - 1)("值") = yvyvTab.Rows(iii - 1)("用户")

                    End If


                Else
                    yvyvTab.Rows(iii - 1)("值") = yvyvTab.Rows(iii - 1)("系统")

                End If


            Next
            ' The result is rebuilt from the 值 column only, joined without duplicates, and then
            ' combined with wwwx at 651.
            yiYou = ""
            For iii As Integer = 1 To toocound
                yiYou = gllei.ts.AddTextTo串中无就增加(yiYou, yvyvTab.Rows(iii - 1)("值").ToString)
            Next
        End If
        t = gllei.ts.AddTextTo串中无就增加(yiYou, wwwx)
        Return t
    End Function

    ''' <summary>
    ''' 带有校验性的查询
    ''' </summary>
    Public Function Ys约束查询(ByVal MoBanBid As String, Optional ByVal yiYou已有条件 As String = "") As String
        ' Returns a WHERE fragment for BaoBiaoZiBiao that limits a template's sub-tables to the
        ' user's allowed condition combinations. An empty result means "no restriction", so
        ' Getzibiao then lists every sub-table of the template. This happens for an empty bid, the
        ' user id "admin", a missing template, an empty quanxian, no allowed pairs or an empty
        ' tiaoJianxiangmu.
        Dim t As String = ""
        If MoBanBid = "" Then
            t = ""
            Return t
        End If
        If gllei.gShezhi公设置.G_yonghu = "admin" Then
            t = ""
            Return t
        End If

        Dim bb As DataRow

        bb = GetMoBanRow(MoBanBid)
        If bb Is Nothing = False Then

            Dim dfeen As New ZhiFu任意字符分段("&")
            Dim quanxian As String = bb("quanxian").ToString
            If quanxian = "" Then
                t = ""
                Return t

            Else
                Dim stab As New TextSet.XMLfast类似(quanxian, "|<|>|#|;", "|#>>")
                Dim yiyoujishu As String = stab.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
                Dim tj As String = bb("tiaoJianxiangmu").ToString
                ' 不再从 条件，而是条件项目 2008 08 16
                '  对一有多转换
                If InStr(tj, "&") > 0 Then

                    Dim xx As Integer = gllei.ts.ZuShu(tj)
                    For iii As Integer = 1 To xx
                        If InStr(gllei.ts.QuShu(tj, iii), "&") > 0 Then
                            yiyoujishu = Me.gllei.ts.AddTextTo串中无就增加(yiyoujishu, gllei.ts.QuShu(tj, iii))
                        End If
                    Next
                End If

                ' If the user has no stored pairs, the caller's conditions are used. If the caller
                ' gives none, the stored pairs are used. When both exist they are merged, falling
                ' back to the stored pairs if the merge returns "".
                Dim outxiang As String = yiyoujishu
                If outxiang = "" Then
                    yiyoujishu = yiYou已有条件
                Else
                    If outxiang <> "" And yiYou已有条件 = "" Then
                        yiyoujishu = outxiang
                    Else
                        If yiYou已有条件 <> "" Then
                            yiyoujishu = Me.bgetJS计算出一个约束最小值(bb("tiaoJianxiangmu").ToString, yiYou已有条件, outxiang)
                            If yiyoujishu = "" Then
                                yiyoujishu = outxiang
                            End If
                        End If
                    End If
                End If

                If yiyoujishu = "" Then

                    t = ""
                    Return t
                End If
                '  开始查询
                Dim output As String = ""
                ' The template's item list decides which items appear in each combination and in
                ' what order. The order matters because savewhere is compared as a whole string.
                Dim gjiheY As String = bb("tiaoJianxiangmu").ToString
                If gjiheY = "" Then

                    t = ""
                    Return t
                End If
                Dim csoucondonum As Integer = gllei.ts.ZuShu(gjiheY)
                Dim cound As Integer = gllei.ts.ZuShu(yiyoujishu)


                Dim ootab(csoucondonum) As String

                '  将所有合并限单会弄成多选形式，这些再转化为多选查询（起到合并不合并的情况）

                '  用数值记下
                For iii As Integer = 1 To csoucondonum
                    ootab(iii) = dfeen.QuShu(gllei.ts.QuShu(gjiheY, iii), 1)
                Next
                ' tiaoJ and cooundV follow the same pattern as tjzhi and zhisz in Ys单元格约束查询:
                ' allowed values per item, then a value count, with 0 meaning a wildcard.
                Dim tiaoJ(csoucondonum) As String
                '  最后结果已有的结果集
                For gg As Integer = 1 To cound
                    '  所有的条件
                    For iii As Integer = 1 To csoucondonum
                        '   匹配项目的那行
                        Dim vvv As String = ootab(iii)
                        If vvv = dfeen.QuShu(gllei.ts.QuShu(yiyoujishu, gg), 1) Then

                            '    计算实际的项目的值，用循环
                            tiaoJ(iii) = gllei.ts.AddTextTo串中无就增加(tiaoJ(iii), Trim(dfeen.QuShu(gllei.ts.QuShu(yiyoujishu, gg), 2)))

                        End If
                    Next
                Next
                ' 数值
                Dim cooundV(csoucondonum) As Integer
                ' 数的保存
                For iii As Integer = 1 To csoucondonum
                    If tiaoJ(iii) <> "" Then
                        cooundV(iii) = gllei.ts.ZuShu(tiaoJ(iii))
                    Else
                        tiaoJ(iii) = 0
                    End If
                Next
                Dim cfff As Boolean = False

                Dim choumiao As String = ""

                For iii As Integer = 1 To csoucondonum
                    ' 跟据分离数的值循环
                    Dim szmfe As String
                    ' Several values multiply the combinations, no value appends "item=%;", and
                    ' one value appends that value. For example, items 部门 and 类别 with 部门 allowed A
                    ' or B and 类别 allowed 1 give "部门=A;类别=1;" and "部门=B;类别=1;".
                    If cooundV(iii) > 1 Then
                        ' 表示有多个
                        cfff = True
                        If choumiao = "" Then
                            ' 为第一组值

                            szmfe = ""
                            For fff As Integer = 1 To cooundV(iii)
                                '  用 = 特殊标号
                                If szmfe = "" Then
                                    szmfe = ootab(iii) & "=" & gllei.ts.QuShu(tiaoJ(iii), fff) & ";"
                                Else
                                    szmfe &= "," & ootab(iii) & "=" & gllei.ts.QuShu(tiaoJ(iii), fff) & ";"
                                End If
                            Next
                            choumiao = szmfe
                        Else

                            '  多组值
                            Dim cgfdfss As Integer = gllei.ts.ZuShu(choumiao)
                            Dim lpff(cgfdfss) As String
                            For tttg As Integer = 1 To cgfdfss
                                lpff(tttg) = gllei.ts.QuShu(choumiao, tttg)
                            Next
                            Dim asd As String = ""
                            For uuf As Integer = 1 To cgfdfss
                                For ttff As Integer = 1 To cooundV(iii)
                                    If asd = "" Then
                                        asd = lpff(uuf) & ootab(iii) & "=" & gllei.ts.QuShu(tiaoJ(iii), ttff) & ";"
                                    Else
                                        asd &= "," & lpff(uuf) & ootab(iii) & "=" & gllei.ts.QuShu(tiaoJ(iii), ttff) & ";"
                                    End If
                                Next

                            Next

                            choumiao = asd
                        End If

                    ElseIf cooundV(iii) = 0 Then
                        cfff = True
                        If choumiao = "" Then
                            Dim zhdsocx As String = ""
                            zhdsocx = ootab(iii) & "=" & "%" & ";"
                            choumiao = zhdsocx
                        Else
                            '   附加
                            Dim fdff As Integer = gllei.ts.ZuShu(choumiao)
                            Dim fffz(fdff) As String
                            For ggg As Integer = 1 To fdff
                                fffz(ggg) = gllei.ts.QuShu(choumiao, ggg)
                            Next
                            Dim adfff As String = ""
                            For uuvv As Integer = 1 To fdff
                                If adfff = "" Then
                                    adfff = fffz(uuvv) & ootab(iii) & "=" & "%" & ";"
                                Else
                                    adfff &= "," & fffz(uuvv) & ootab(iii) & "=" & "%" & ";"
                                End If
                            Next
                            choumiao = adfff
                        End If
                    Else
                        If choumiao = "" Then
                            Dim tanghao As String = ""
                            tanghao = ootab(iii) & "=" & tiaoJ(iii) & ";"
                            choumiao = tanghao
                        Else
                            '  附加
                            Dim cthfvv As Integer = gllei.ts.ZuShu(choumiao)
                            Dim pslh(cthfvv) As String
                            For cgcg As Integer = 1 To cthfvv
                                pslh(cgcg) = gllei.ts.QuShu(choumiao, cgcg)
                            Next
                            Dim abcd As String = ""
                            For iii4 As Integer = 1 To cthfvv
                                If abcd = "" Then
                                    abcd = pslh(iii4) & ootab(iii) & "=" & tiaoJ(iii) & ";"
                                Else
                                    abcd &= "," & pslh(iii4) & ootab(iii) & "=" & tiaoJ(iii) & ";"
                                End If
                            Next

                            choumiao = abcd
                        End If

                    End If

                Next

                '   重新分解条件，将与约束值重复的
                Dim cftacd As Integer = gllei.ts.ZuShu(choumiao)
                Dim ytm(cftacd) As String
                For ghhgg As Integer = 1 To cftacd
                    ytm(ghhgg) = gllei.ts.QuShu(choumiao, ghhgg)  ' 1&23,2=1;3=9
                Next

                output = ""
                ' Each combination becomes "mobanbid=… and savewhere like …", joined with or.
                ' Since SQL binds and tighter than or, each combination keeps its own template
                ' test.
                If cfff = True Then
                    '   对于新的查询，发现没有只有一行的，查询只重复的行
                    For ghhgg As Integer = 1 To cftacd

                        If output = "" Then
                            output = "mobanbid='" & zy转义(MoBanBid) & "' and savewhere like '" & zy转义(ytm(ghhgg)) & "'"
                        Else
                            output &= " or mobanbid='" & zy转义(MoBanBid) & "' and savewhere like '" & zy转义(ytm(ghhgg)) & "'"
                        End If
                    Next
                Else

                    '   都没有重复，表示没有已存的
                    For ghhgg As Integer = 1 To cftacd

                        If output = "" Then
                            output = "mobanbid='" & zy转义(MoBanBid) & "' and savewhere= '" & zy转义(ytm(ghhgg)) & "'"
                        Else
                            output &= " or mobanbid='" & zy转义(MoBanBid) & "' and savewhere = '" & zy转义(ytm(ghhgg)) & "'"
                        End If
                    Next
                End If
                Return output
            End If
        Else
            Return t
        End If
    End Function

    ''' <summary>
    ''' Fills a grid with a template's sub-tables, newest first, filtered through Ys约束查询 and
    ''' optionally limited to the top n rows. The headings are the five fixed columns plus one per
    ''' condition item, with an optional leading "选择" checkbox column. Each savewhere is split into
    ''' those item columns. Text is returned only for a missing template or table.
    ''' </summary>
    Public Function showgrid(ByVal MoBanBid As String, ByVal grid As FlexCell.Grid, Optional ByVal jia加选项 As Boolean = False, Optional ByVal cound打开行数 As Integer = 0, Optional ByVal YiYou已有条件 As String = "") As String
        If MoBanBid <> "" Then
            Dim tab As New DataTable
            tab = Getzibiao(MoBanBid, Ys约束查询(MoBanBid, YiYou已有条件), cound打开行数)
            If tab Is Nothing = False Then

                Dim setgrid As New SetGrid.SetGrid
                ' One extra row is kept for the heading row.
                grid.Rows = tab.Rows.Count + 1
                Dim gstr As String = GetZiBiaoLie(MoBanBid)
                grid.Cols = gllei.ts.ZuShu(gstr)
                Dim cgstr As String = gstr
                ' cgstr keeps the headings without "选择", so the data mapping below stays aligned
                ' with the data columns while the grid is one column wider.
                If jia加选项 = True Then
                    grid.Cols += 1
                    gstr = "选择," & gstr
                End If
                setgrid.setGeShi(gstr, "", grid, True)
                '  1&2&3
                ' 将条件分解为从数据库中的单条件
                Dim bbrow As DataRow = GetMoBanRow(MoBanBid)
                Dim tjstr As String = ""
                If bbrow Is Nothing = False Then
                    tjstr = bbrow("tiaoJianxiangmu").ToString
                    ' Items written as "item&value" are reduced to distinct item names, because
                    ' the grid shows one column per item, not per value.
                    If InStr(tjstr, "&") > 0 Then
                        Dim bfdfdf As New ZhiFu任意字符分段("&")
                        Dim szcound As Integer = gllei.ts.ZuShu(tjstr)
                        Dim cfff As String = ""
                        For iii As Integer = 1 To szcound
                            If cfff = "" Then
                                cfff = bfdfdf.QuShu(gllei.ts.QuShu(tjstr, iii), 1)
                            Else
                                cfff = gllei.ts.AddTextTo串中无就增加(cfff, bfdfdf.QuShu(gllei.ts.QuShu(tjstr, iii), 1))
                            End If
                        Next

                        tjstr = cfff
                    End If
                Else
                    Return "指定的模板已不存在"
                End If
                ' 将条件与值做分解，再附加于表中
                tab = FenJieTiaoJian子表分解条件(tab, tjstr)
                ' The field list pairs in order with the headings from GetZiBiaoLie: 表名称→name,
                ' 最后修改时间→endEditTime, 最后修改人→XiuGairenName, 是否要更新→shifougengxin, 状态→ZhuangTai, then
                ' the condition items.
                setgrid.DataToGridcol(tab, cgstr, "name,endEditTime,XiuGairenName,shifougengxin,ZhuangTai," & tjstr, grid, 0, 1, "bid", 0, False)
                ' 在选项列加选择
                If jia加选项 = True Then
                    Dim tf As Boolean
                    ' Column 1 is turned into checkboxes only once. The grid is unlocked just for
                    ' the change and its locked state is then restored.
                    If grid.Column(1).CellType <> FlexCell.CellTypeEnum.CheckBox Then
                        tf = grid.Locked
                        If grid.Locked = True Then
                            grid.Locked = False
                        End If
                        grid.Cell(0, 1).Text = "选择"
                        grid.Column(1).CellType = FlexCell.CellTypeEnum.CheckBox
                        grid.Locked = tf
                    End If
                End If
                setgrid.AutoFit自动调整列宽(grid)
            Else
                Return "指定的表不存在"
            End If
        Else
            Return "指定的表不存在"
        End If
    End Function
    ' 条件值分解条件为列
    Private Function FenJieTiaoJian子表分解条件(ByVal tab As DataTable, ByVal tj As String) As DataTable
        ' Adds one string column per condition item and fills it from each row's savewhere. For
        ' example, savewhere "部门=A;类别=1;" with items 部门 and 类别 gives 部门 "A" and 类别 "1". An empty
        ' item list returns the table unchanged. Item names must differ from the table's existing
        ' column names, because DataTable.Columns.Add throws on a duplicate name.
        Dim szcound As Integer = gllei.ts.ZuShu(tj)
        If szcound = 0 Then
            Return tab
        End If

        Dim zhishu(szcound) As String
        Dim ffen As New ZhiFu任意字符分段("&")

        For iii As Integer = 1 To szcound
            tab.Columns.Add(ffen.QuShu(gllei.ts.QuShu(tj, iii), 1), Type.GetType("System.String"))
            zhishu(iii) = ffen.QuShu(gllei.ts.QuShu(tj, iii), 1)
        Next
        If tab.Rows.Count > 0 Then
            For iii As Integer = 0 To tab.Rows.Count - 1
                For tttg As Integer = 1 To szcound
                    tab.Rows(iii)(zhishu(tttg)) = Get得到指定条件的文本(tab.Rows(iii)("savewhere").ToString, zhishu(tttg))
                Next
            Next
        End If
        ' 将值二次分解填入相应列
        Return tab

    End Function
    ''' <summary>
    ''' Looks through the ";"-separated pairs for the first whose part before "=" equals 条件, and
    ''' returns the part after it. When the text is empty or no pair matches, t is never assigned
    ''' and Nothing is returned, which VB compares equal to "".
    ''' </summary>
    Public Function Get得到指定条件的文本(ByVal Text总值 As String, ByVal 条件 As String) As String
        Dim t As String
        If Text总值 <> "" Then

            Dim ee1 As New ZhiFu任意字符分段(";")
            Dim ee2 As New ZhiFu任意字符分段("=")
            Dim cndrtio As Integer = ee1.ZuShu(Text总值)
            Dim ss As String
            For iii As Integer = 1 To cndrtio
                ss = ee1.QuShu(Text总值, iii)
                If ee2.QuShu(ss, 1) = 条件 Then
                    t = ee2.QuShu(ss, 2)
                    Exit For
                End If
            Next
        End If
        Return t
    End Function

    '   Yutext.Text  = #数量，Unit，Text#
    '   条件 {主题=;年度=;编号=2}
    '  今年年度的所有的|今年年度的 1月 及起所有的.

    Public Function Get条件变公式(ByVal baobiaoTiaoJian As String) As String
        ' Flattens "a=1;b=2;" into "a,1,b,2", the name,value list read by Getz值for公式. Empty
        ' segments, such as the one after a trailing ";", are skipped.
        Dim tc As String = ""
        If baobiaoTiaoJian <> "" Then
            ' 将表中的条件拆分成从， ，分割取值，主题=，年度
            Dim ee1 As New ZhiFu任意字符分段(";")
            Dim ee2 As New ZhiFu任意字符分段("=")
            Dim cndrtio As Integer = ee1.ZuShu(baobiaoTiaoJian)
            Dim ss As String
            Dim cgtc As String = ""
            For iii As Integer = 1 To cndrtio
                ss = ee1.QuShu(baobiaoTiaoJian, iii)
                If ss <> "" Then
                    If cgtc = "" Then
                        cgtc = ee2.QuShu(ss, 1) & "," & ee2.QuShu(ss, 2)
                    Else
                        cgtc &= "," & ee2.QuShu(ss, 1) & "," & ee2.QuShu(ss, 2)
                    End If
                End If
            Next
            tc = cgtc
        Else

        End If
        Return tc
    End Function
    Private Function zy转义(ByVal v As String) As String
        ' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, a'b
        ' becomes a''b.
        Return Replace(v, "'", "''")
    End Function
    Private Function GetZiBiaoLie(ByVal MoBanBid As String) As String
        ' The five fixed headings always come first. The template's condition items follow,
        ' reduced to their item names when written as "item&value", and a missing template leaves
        ' only the five.
        Dim t As String = "表名称,最后修改时间,最后修改人,是否要更新,状态"
        Dim bb As DataRow
        bb = GetMoBanRow(MoBanBid)
        If bb Is Nothing = False Then
            Dim tj As String = bb("tiaoJianxiangmu").ToString
            If InStr(tj, "&") > 0 Then
                Dim bfdfdf As New ZhiFu任意字符分段("&")
                Dim szcound As Integer = gllei.ts.ZuShu(tj)
                Dim cfff As String = ""
                For iii As Integer = 1 To szcound
                    If cfff = "" Then
                        cfff = bfdfdf.QuShu(gllei.ts.QuShu(tj, iii), 1)
                    Else
                        cfff &= "," & bfdfdf.QuShu(gllei.ts.QuShu(tj, iii), 1)
                    End If
                Next

                t &= "," & cfff
            Else
                ' tj is appended as stored, so a list without "&" must already use the same
                ' separator as the heading list.
                t &= "," & tj
            End If
        End If
        Return t
    End Function

    ''' <summary>
    ''' 得到模板名称
    ''' </summary>
    Public Function GetMoBanName(ByVal MoBanBid As String) As String
        ' Unlike GetMoBanRow, this lookup is not filtered by account set. An empty bid or a
        ' missing row returns "".
        Dim t As String = ""
        If MoBanBid <> "" Then
            Dim tab As New DataTable
            tab = gllei.GetDataTable("select name from BaoBiaoName  where bid='" & zy转义(MoBanBid) & "'")
            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)("name").ToString
            Else

            End If
        Else

        End If
        Return t

    End Function
    ''' <summary>
    ''' 得到模板的记录集
    ''' </summary>
    Public Function GetMoBanRow(ByVal MoBanBid As String, Optional ByVal selectLie As String = "") As DataRow
        ' Returns the template row of the current account set, or Nothing for an empty bid or no
        ' match. With selectLie, only those columns are loaded, so callers must not read other
        ' columns from that row. The permission checks need quanxian, xitong and bianhao.
        Dim t As DataRow
        If MoBanBid <> "" Then
            Dim tab As New DataTable
            If selectLie = "" Then
                tab = gllei.GetDataTable("select * from BaoBiaoName  where bid='" & zy转义(MoBanBid) & "' and zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
            Else
                tab = gllei.GetDataTable("select " & selectLie & " from BaoBiaoName  where bid='" & zy转义(MoBanBid) & "' and zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
            End If
            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)

            Else
            End If
        Else
        End If
        Return t
    End Function

    Public Function Getzibiao(ByVal MoBanBid As String, ByVal tiaojian As String, Optional ByVal cound打开行数 As Integer = 0) As DataTable
        Dim t As DataTable
        If MoBanBid <> "" Then
            Dim toub As String = ""
            ' A positive row count adds TOP n; 0 or less loads every row.
            If cound打开行数 > 0 Then
                toub = " top " & cound打开行数.ToString
            End If
            ' A non-empty condition replaces the mobanbid filter entirely and is inserted as
            ' given, so it must carry the template test itself, as the output of Ys约束查询 does. An
            ' empty bid returns Nothing.
            If tiaojian = "" Then
                t = gllei.GetDataTable("select " & toub & " * from BaoBiaoZiBiao  where mobanbid='" & zy转义(MoBanBid) & "' order by endEditTime Desc")
            Else
                t = gllei.GetDataTable("select " & toub & "  * from BaoBiaoZiBiao  where " & tiaojian & "  order by endEditTime Desc")
            End If
        Else
        End If
        Return t
    End Function
    Public Function GetzibiaoRowFor条件(ByVal MoBanBid As String, ByVal tiaojian As String) As DataRow
        Dim t As DataRow
        If MoBanBid <> "" Then
            Dim tab As New DataTable
            ' An empty condition returns the first sub-table of the template in whatever order the
            ' database yields.
            If tiaojian = "" Then
                tab = gllei.GetDataTable("select * from BaoBiaoZiBiao  where mobanbid='" & zy转义(MoBanBid) & "'")
            Else
                tab = gllei.GetDataTable("select * from BaoBiaoZiBiao  where mobanbid='" & zy转义(MoBanBid) & "' and savewhere='" & zy转义(tiaojian) & "'")
            End If

            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)
            Else
            End If
        Else
        End If
        Return t
    End Function
    ''' <summary>
    ''' 完成检测和模板文件一致的功能
    ''' </summary>
    Public Function Open只打开模板(ByVal MoBanBid As String, ByVal G As FlexCell.Grid) As String
        ' Makes sure the local template file is current, opens "<startup folder>\报表模板\<bid>.flx"
        ' into the grid, and then relabels the headings Excel-style. A missing template returns ""
        ' without opening anything, so callers check the template row themselves.
        Dim t As String = ""
        If MoBanBid = "" Then
            t = "没有指定模板号"
            Return t
        Else
            Dim rowmoban As DataRow = GetMoBanRow(MoBanBid)
            If rowmoban Is Nothing = True Then
                Return t
            End If
            '  在这之中下载文件
            jc是否要下载模板(rowmoban)
            G.OpenFile(Application.StartupPath & "\报表模板\" & MoBanBid & ".flx")
            Call lie行列名(G)
        End If
        Return t

    End Function
    ''' <summary>
    ''' Keeps a local copy of each template file in sync with the database version. "报表模板记录.txt"
    ''' holds one "bid|filebanben" line per template. The file is fetched when no line equals this
    ''' template's bid and version, or when the .flx file is missing. The record is then rewritten
    ''' with the new version, or a line is appended. For example, a line "T1|3" with template T1 at
    ''' version 4 triggers a fetch and becomes "T1|4".
    ''' </summary>
    Private Sub jc是否要下载模板(ByVal bJLMoBanRow As DataRow)

        Dim reds As New ReadAndWriteText.ReadAndWriteText
        Dim pathstr As String = Application.StartupPath & "\报表模板\"
        ' Dir returns "" for a missing folder. The trailing backslash is cut before creating the
        ' folder.
        If Dir(pathstr, vbDirectory) = "" Then
            My.Computer.FileSystem.CreateDirectory(Mid(pathstr, 1, pathstr.Length - 1))
        End If
        Dim coumd As Integer = reds.GetLineLen(pathstr & "报表模板记录.txt")
        Dim boolF As Boolean = True
        '   1&2 |3&4 |3&4 |3&4 |3&4 |3&4 |3&4 

        Dim mobandata As New DataTable
        mobandata = gllei.GetNewDateTableStrOrDouble新表("表名,版本", "")
        ' The null check comes after the record file has been read, so a missing row exits without
        ' changing anything on disk.
        If bJLMoBanRow Is Nothing Then Exit Sub


        Dim ssbbb As String = bJLMoBanRow("bid").ToString
        Dim bbb As New ZhiFu任意字符分段("|")
        If coumd > 0 Then

            For iii As Integer = 1 To coumd
                Dim ccff As String = reds.R(iii, pathstr & "报表模板记录.txt")
                ' Matching needs both bid and version to agree, so a changed version in the
                ' database forces a fresh download.
                If ssbbb & "|" & bJLMoBanRow("filebanben").ToString = ccff Then
                    boolF = False
                End If
                Dim yugg As DataRow
                yugg = mobandata.NewRow
                yugg("表名") = bbb.QuShu(ccff, 1)
                yugg("版本") = bbb.QuShu(ccff, 2)
                mobandata.Rows.Add(yugg)


            Next

        End If

        ' A matching record line is not trusted on its own; the file must also still exist on
        ' disk.
        If boolF = False Then
            ' 表示有地址存，则检测文件是否存在
            If Dir(pathstr & ssbbb & ".flx", vbNormal) = "" Then
                boolF = True
            End If
        End If
        If boolF = True Then
            Dim bdsewsd As New gl.easyFileSave
            bdsewsd.UpdateFile(bJLMoBanRow("filebid").ToString, pathstr & ssbbb & ".flx")

            If coumd > 0 Then
                Dim zxser As Boolean = True
                For iii As Integer = 1 To coumd
                    ' mobandata is zero-based while record lines are one-based, hence iii - 1.
                    ' Every line is written back in its old position, and only this template's
                    ' line gets the new version.
                    If mobandata.Rows(iii - 1)("表名").ToString <> ssbbb Then
                        reds.W(iii, mobandata.Rows(iii - 1)("表名").ToString & "|" & mobandata.Rows(iii - 1)("版本").ToString, pathstr & "报表模板记录.txt")
                    Else
                        reds.W(iii, mobandata.Rows(iii - 1)("表名").ToString & "|" & bJLMoBanRow("filebanben").ToString, pathstr & "报表模板记录.txt")
                        zxser = False
                    End If
                Next
                ' No existing line for this template, so a new one is added after the last.
                If zxser = True Then
                    reds.W(coumd + 1, ssbbb & "|" & bJLMoBanRow("filebanben").ToString, pathstr & "报表模板记录.txt")
                End If
            Else
                reds.W(coumd + 1, ssbbb & "|" & bJLMoBanRow("filebanben").ToString, pathstr & "报表模板记录.txt")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens a template and writes one sub-table's saved cells (text and tag) into the grid. Only
    ''' stored rows whose GongShi is null are loaded. With no savefanwei text every stored cell
    ''' inside the grid is written; otherwise only cells falling inside one of the listed ranges are
    ''' written. Returns "" on success or a message.
    ''' </summary>
    Public Function Opensj显示数据打开(ByVal MoBanBid As String, ByVal tiaojian As String, ByVal Grid1 As FlexCell.Grid) As String
        Dim t As String = ""
        '  先打开模板
        Dim TabName As String = GetBaoBiaoShuJuName(MoBanBid)

        Dim bb As New DataTable
        ' The cells are read before the template check, keyed by template bid and the sub-table's
        ' condition text, the same key del子表 deletes by.
        bb = gllei.GetDataTable("select row,col,text,tag from " & TabName & " where  baobiaoBid='" & zy转义(MoBanBid) & "' and tiaoJian='" & zy转义(tiaojian) & "' and GongShi is null")

        Dim mobanrow As DataRow = GetMoBanRow(MoBanBid)
        If mobanrow Is Nothing = True Then
            t = "没有模板，不能打开"
            Return t
        Else
            t = Open只打开模板(MoBanBid, Grid1)
            If t <> "" Then
                t = t
                Return t

            End If
            Dim FanWeiText As String = mobanrow("savefanwei").ToString
            ' Redraw is switched off while many cells are set, then switched back on once all of
            ' them are written.
            Grid1.AutoRedraw = False
            ' 如果有保存范围，则按范围
            If bb.Rows.Count > 0 Then

                If FanWeiText = "" Then
                    '  自动范围内的内容
                    For iii As Integer = 0 To bb.Rows.Count - 1
                        ' Cells beyond the opened template's size are skipped, so data saved
                        ' against a larger layout is dropped.
                        If Val(bb.Rows(iii)("row").ToString) < Grid1.Rows And Val(bb.Rows(iii)("col").ToString) < Grid1.Cols Then
                            Grid1.Cell(Val(bb.Rows(iii)("row").ToString), Val(bb.Rows(iii)("col").ToString)).Text = bb.Rows(iii)("text").ToString
                            Grid1.Cell(Val(bb.Rows(iii)("row").ToString), Val(bb.Rows(iii)("col").ToString)).Tag = bb.Rows(iii)("tag").ToString
                        End If
                    Next
                Else
                    '   按范围
                    Dim bbb As New yonghubaobiao("", "", "", False)
                    Dim zcound As Integer = gllei.ts.ZuShu(FanWeiText)
                    ' Each range is tested against every stored cell, so a cell covered by two
                    ' ranges is written twice with the same values.
                    For endd As Integer = 1 To zcound
                        Dim tts As MoBanAndZiBiao.fanwei
                        ' 格式为： A1:B3 
                        tts.row1 = bbb.Getfanweizhi范围号(gllei.ts.QuShu(FanWeiText, endd), yonghubaobiao.Selecton.row1)
                        tts.row2 = bbb.Getfanweizhi范围号(gllei.ts.QuShu(FanWeiText, endd), yonghubaobiao.Selecton.row2)
                        tts.col1 = bbb.Getfanweizhi范围号(gllei.ts.QuShu(FanWeiText, endd), yonghubaobiao.Selecton.col1)
                        tts.col2 = bbb.Getfanweizhi范围号(gllei.ts.QuShu(FanWeiText, endd), yonghubaobiao.Selecton.col2)
                        For iii As Integer = 0 To bb.Rows.Count - 1
                            If Val(bb.Rows(iii)("row").ToString) < Grid1.Rows And Val(bb.Rows(iii)("col").ToString) < Grid1.Cols Then
                                ' 行范围及列的范围
                                If Val(bb.Rows(iii)("row").ToString) >= tts.row1 And Val(bb.Rows(iii)("row").ToString) <= tts.row2 And Val(bb.Rows(iii)("col").ToString) >= tts.col1 And Val(bb.Rows(iii)("col").ToString) <= tts.col2 Then
                                    Grid1.Cell(Val(bb.Rows(iii)("row").ToString), Val(bb.Rows(iii)("col").ToString)).Text = bb.Rows(iii)("text").ToString
                                    Grid1.Cell(Val(bb.Rows(iii)("row").ToString), Val(bb.Rows(iii)("col").ToString)).Tag = bb.Rows(iii)("tag").ToString
                                End If
                            End If
                        Next
                    Next
                End If

            End If
            Grid1.AutoRedraw = True
        End If

        Return t

    End Function
    ' 方法： 通过保存到bid放于数据库中，再调用
    Public Function Getzibiaorow(ByVal ZiBiaoBid As String) As DataRow
        ' Returns the sub-table row with this bid, or Nothing for an empty bid or no match.
        Dim t As DataRow
        If ZiBiaoBid <> "" Then
            Dim tab As New DataTable
            tab = gllei.GetDataTable("select * from BaoBiaoZiBiao  where bid='" & zy转义(ZiBiaoBid) & "'")
            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)
            Else
            End If
        Else
        End If
        Return t

    End Function
    ' 从模板及条件中取出
    Public Function Getzibiaorow(ByVal Bid模板 As String, ByVal tj条件 As String) As DataRow
        ' Finds a sub-table by template and exact savewhere text. Both must be non-empty,
        ' otherwise Nothing is returned.
        Dim t As DataRow
        If Bid模板 <> "" And tj条件 <> "" Then
            Dim tab As New DataTable
            tab = gllei.GetDataTable("select * from BaoBiaoZiBiao  where mobanbid='" & zy转义(Bid模板) & "' and savewhere='" & zy转义(tj条件) & "'")
            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)
            Else
            End If
        Else
        End If
        Return t

    End Function
    ''' <summary>
    ''' Turns "a=1;b=2;" into "a,1,b,2", but the loop stops before the last ";"-segment. The text is
    ''' expected to end with ";" so that last segment is empty; without it, the final pair is lost.
    ''' </summary>
    Public Function fj分解条件为公式(ByVal tj As String) As String
        Dim t As String = ""
        If tj <> "" Then
            Dim ee1 As New ZhiFu任意字符分段(";")
            Dim ee2 As New ZhiFu任意字符分段("=")
            Dim cndrtio As Integer = ee1.ZuShu(tj)
            For iii As Integer = 1 To cndrtio - 1
                If t = "" Then
                    t = ee2.QuShu(ee1.QuShu(tj, iii), 1) & "," & ee2.QuShu(ee1.QuShu(tj, iii), 2)
                Else
                    t &= "," & ee2.QuShu(ee1.QuShu(tj, iii), 1) & "," & ee2.QuShu(ee1.QuShu(tj, iii), 2)
                End If
            Next
        End If
        Return t
    End Function
    ''' <summary>
    ''' Reads a list of the form "表,格,name1,value1,name2,value2…". Names sit at odd positions from
    ''' 3, and the item after a matching name is returned. For example, "表,格,部门,A,类别,1" with 类别
    ''' matches at position 5 and returns "1". Lists of two items or fewer return "".
    ''' </summary>
    Public Function Getz值for公式(ByVal tjgs As String, ByVal tj条件 As String) As String
        '   公式： 表,格,主题,费用种类
        '  {新材料性质,费用,,,}
        ' 条件{主题，费用  年度：2008}
        Dim t As String = ""
        If tjgs <> "" Then
            Dim Cndcout As Integer = gllei.ts.ZuShu(tjgs)
            If Cndcout <= 2 Then
                t = ""
                Return t
            Else
                For iii As Integer = 3 To Cndcout
                    If iii Mod 2 = 0 Then
                        ' 可以整除
                    Else
                        If gllei.ts.QuShu(tjgs, iii) = tj条件 Then
                            t = gllei.ts.QuShu(tjgs, iii + 1)
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
        End If
        Return t
    End Function
    ''' <summary>
    ''' 得到等于条件的值
    ''' </summary>
    Public Function Getz值for等于条件(ByVal tj条件文本 As String, ByVal tj条件 As String, Optional ByVal Fash快 As Boolean = False) As String
        ' The slow path prefixes "表,格," so the flattened pairs land on the odd positions
        ' Getz值for公式 expects. The fast path scans characters. At each "=" it compares the text
        ' since the last separator with the wanted name, and at the next ";" after a match it
        ' returns the text since "=". For example, "部门=A;类别=1;" with 类别 returns "1". The last pair
        ' must end with ";".
        Dim t As String = ""
        If Fash快 = False Then
            If tj条件文本 <> "" Then

                '   公式： 表,格,主题,费用种类
                '  {新材料性质,费用,,,}
                ' 条件{主题，费用  年度：2008}

                Dim tjgs As String = "表,格," & fj分解条件为公式(tj条件文本)
                t = Getz值for公式(tjgs, tj条件)
            End If
        Else
            If tj条件文本 = "" Then
                t = ""
                Return t
            End If
            Dim asz As Integer = tj条件文本.Length
            '  条件以=做标志
            Dim qidian As Integer = 1
            Dim vvbb As Boolean = False
            For iii As Integer = 1 To asz
                Dim nzm As String = Mid(tj条件文本, iii, 1)
                If nzm = "=" Then
                    Dim zhz As String = Mid(tj条件文本, qidian, iii - qidian)
                    If zhz = tj条件 Then
                        vvbb = True
                    End If
                    qidian = iii + 1
                End If
                If Mid(tj条件文本, iii, 1) = ";" Then
                    If vvbb = True Then
                        t = Mid(tj条件文本, qidian, iii - qidian)
                        Exit For
                    End If
                    qidian = iii + 1
                End If

            Next

        End If


        Return t
    End Function
    Public Function jy验证条件项在条件文本(ByVal 条件文本 As String, ByVal 条件 As String) As Boolean

        ' Returns True when any pair's name equals 条件. As in fj分解条件为公式, the last segment is
        ' skipped, so the text should end with ";".
        Dim t As Boolean
        If 条件文本 <> "" Then

            Dim ee1 As New ZhiFu任意字符分段(";")
            Dim ee2 As New ZhiFu任意字符分段("=")
            Dim cndrtio As Integer = ee1.ZuShu(条件文本)
            For iii As Integer = 1 To cndrtio - 1
                If ee2.QuShu(ee1.QuShu(条件文本, iii), 1) = 条件 Then
                    t = True
                    Exit For
                End If
            Next
        End If
        Return t

    End Function
    Public Function GetbidForCombox当前bid(ByVal com As System.Windows.Forms.ComboBox) As String
        Dim t As String = ""
        Dim kb As New gl.kongjianCaozuo
        t = kb.GetCombobox选择的bid(com)

        Return t
    End Function
    '  在comBox上显示所有的报表体系
    Public Sub set报表体系ShowCom(ByVal com As ComboBox, ByVal Yuan As String)
        ' 报表体系 在通用中
        com.Items.Clear()
        ' Fills the combo with name and bid from the "公共标记设置" records of this account set that
        ' carry biaojiname "账套报表体系名称". It then selects Yuan, or the first item when Yuan selects
        ' nothing.
        Dim bb3 As New TongYong.TongYongData("")
        bb3 = New TongYong.TongYongData(bb3.GetTab("公共标记设置", Me.gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
        bb3.Col(TongYong.TongYongData.sx属性.两级目录列) = "Zhangtao='" & zy转义(Me.gllei.gShezhi公设置.G_zhangTao) & "'  and biaojiname='账套报表体系名称'"
        Dim dt As New DataTable
        dt = bb3.GetAllTab()
        Dim kb As New gl.kongjianCaozuo
        kb.comAndTab绑定(com, dt, "name", "bid")
        kb.SetCombobox(com, Yuan)
        If com.Text = "" Then
            If com.Items.Count > 0 Then com.SelectedIndex = 0
        End If
    End Sub

    ' 检测用户在该体系中是否可以创建表
    Public Function cj创建权指定编号的(ByVal tixi As String, ByVal bianhao As String) As Boolean
        ' True for the account-set report administrator. Otherwise the user's entry for this
        ' system in the "用户在报表模板管理中的级别" text is a list of code prefixes. The result is True when
        ' bianhao starts with a listed prefix that is shorter than bianhao. The loop stops at the
        ' first entry not shorter than bianhao, so order matters. With "01,02" and bianhao "0203",
        ' "02" matches. With "0203,02" the first entry already stops the loop with False.
        Dim t As Boolean
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
        Else
            Dim zxx4 As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            zxx4.GText = gllei.R("用户在报表模板管理中的级别", Me.gllei.gShezhi公设置.G_zhangTao, "zhi5")

            If zxx4.GText = "" Then
                t = False
                Return t
                ' 在模板的体系
            End If
            If zxx4.GText = "" Then
                t = False
                Return t
                ' 在模板的体系
            End If

            Dim xianzhiliebie As String = zxx4.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, tixi)
            If xianzhiliebie = "" Then
                t = False
                Return t
                ' 在模板的体系
            End If
            If bianhao = "" Then
                t = False
                Return t
            End If

            Dim cszccxcc As Integer = gllei.ts.ZuShu(xianzhiliebie)

            For iii As Integer = 1 To cszccxcc

                If bianhao.Length <= gllei.ts.QuShu(xianzhiliebie, iii).Length Then
                    t = False
                    Exit For
                End If
                If Mid(bianhao, 1, gllei.ts.QuShu(xianzhiliebie, iii).Length) = gllei.ts.QuShu(xianzhiliebie, iii) Then
                    t = True
                    Exit For
                End If
            Next

        End If
        Return t
    End Function
    ''' <summary>
    ''' Declared without a type, so it returns Object. The result is True for the administrator or
    ''' when the user has any entry for the system, False when the level text is empty, and Nothing
    ''' when that text holds no entry for this user and system.
    ''' </summary>
    Public Function cj创建for体系内(ByVal tixi As String)
        Dim t As Object
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
        Else
            Dim zxx4 As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            zxx4.GText = gllei.R("用户在报表模板管理中的级别", Me.gllei.gShezhi公设置.G_zhangTao, "zhi5")

            If zxx4.GText = "" Then
                t = False
                Return t
                ' 在模板的体系
            End If

            Dim xianzhiliebie As String = zxx4.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, tixi)
            If xianzhiliebie <> "" Then
                t = True
            Else

            End If

        End If
        Return t

    End Function
    ''' <summary>
    ''' Field initializers run before this body, so gllei and the empty bMBtabTy already exist when
    ''' GetTab is called on them.
    ''' </summary>
    Public Sub New()

        bMBtabTy = New TongYong.TongYongData(bMBtabTy.GetTab("报表系统表名设置", Me.gllei.G_TongYong通用表.gSJ所有对应数据), "shuxing", "zhi")
    End Sub
    ' 将grid的行列名设置为EXCEL的状态
    Public Sub lie行列名(ByVal grid1 As FlexCell.Grid)
        ' Row 0 gets Excel-style column letters from ExcelMode and column 0 gets row numbers
        ' 1..Rows-1. Redraw is paused during the loop and the grid is refreshed once at the end.
        Dim bgh As New yonghubaobiao("", "", "", False)

        grid1.AutoRedraw = False
        For iii As Integer = 1 To grid1.Cols - 1
            grid1.Cell(0, iii).Text = bgh.ExcelMode(iii)
        Next

        For iii As Integer = 1 To grid1.Rows - 1
            grid1.Cell(iii, 0).Text = iii
        Next
        grid1.AutoRedraw = True
        grid1.Refresh()
    End Sub
    ' 当前用户是否有创建子表的权限 2008 08 30
    Public Function qx当前用户创新子表的权限(ByVal MoBanrow As DataRow) As Boolean
        '  管理员权限
        ' bool 在现保的体系分配中
        ' 在用户在本模板中的权限
        ' 在模板创建者中，有该权限者

        Dim t As Boolean

        ' Right to create or delete sub-tables. It is granted, in this order, to the
        ' administrator, to the system prefix rule of cj创建权指定编号的, to the owner, and to users whose
        ' bxt flag "可以修改本模板格式" or "可以建立子表" is "1". The owner is the user whose id equals the
        ' template's xitong, so xitong holds either a system bid or a user bid. A null row gives
        ' False.
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If

        If MoBanrow Is Nothing = False Then


            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao")) = True Then
                t = True
            ElseIf MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                ' 所有者                '   所有者拥有此权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以建立子表") = "1" Then
                t = True
            Else
                ' 模板创建者中，

            End If

        Else



        End If

        Return t

    End Function
    ''' <summary>
    ''' Right to view. Owner, prefix rule and the two creation flags grant it, as do "打开权限只读" set to
    ''' "1" and any property at all stored for the user in bxt. That makes it the broadest of the
    ''' template checks.
    ''' </summary>
    Public Function qx查看表(ByVal MoBanrow As DataRow) As Boolean
        Dim t As Boolean
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then

            '   所有者权限
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
                Return t
            End If

            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao")) = True Then
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以建立子表") = "1" Then
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "1" Then
                t = True
            ElseIf bxt.Intsforid所有属性名(Me.gllei.gShezhi公设置.G_yonghu) <> "" Then
                t = True
            Else
                ' 模板创建者中，

            End If
        Else
        End If
        Return t

    End Function

    ''' <summary>
    ''' 有无保存公式的权限
    ''' </summary>
    Public Function qx保存公式权(ByVal MoBanrow As DataRow) As Boolean
        ' Read-only users are refused first. Because qx是否只读 defaults to True, a user with no
        ' matching rule is refused here before the granting flags are looked at.
        Dim t As Boolean
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If

        If MoBanrow Is Nothing = False Then
            If qx是否只读(MoBanrow) = True Then
                t = False
                Return t
            End If

            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao")) = True Then
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "有权直接保存模板") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "用户公式可存") = "1" Then
                ' 对本模板的权限
                t = True
            Else
                ' 模板创建者中，

            End If
        Else
        End If
        Return t

    End Function

    ' 有没有修改的权限检测
    Public Function qx是否只读(ByVal MoBanrow As DataRow) As Boolean
        ' Starts from True (read-only). Administrator, prefix rule, the format flag and ownership
        ' clear it. An explicit "打开权限只读" of "1" keeps it and "0" clears it. A null row or no
        ' matching rule leaves it True.
        Dim t As Boolean = True
        If byh.qx权限单个("账套报表管理员") = True Then
            t = False
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao").ToString) = True Then
                t = False
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = False
            ElseIf MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                ' 所有者                '   所有者拥有此权限
                t = False
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "0" Then
                t = False
            Else
                ' 模板创建者中，
            End If
        Else
        End If
        Return t

    End Function

    ''' <summary>
    ''' Right to clear the "已完成" mark. It mirrors qx是否只读, but a user with "打开权限只读" set to "0" also
    ''' needs "标记为未完成权" set to "1".
    ''' </summary>
    Public Function qx取消已完成标记权(ByVal MoBanrow As DataRow) As Boolean
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao").ToString) = True Then
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                ' 所有者                '   所有者拥有此权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "1" Then
                ' 对本模板的权限
                t = False
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "0" Then
                If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "标记为未完成权") = "1" Then
                    t = True
                End If

            Else
                ' 模板创建者中，
            End If
        Else
        End If
        Return t

    End Function

    ''' <summary>
    ''' 是否可以修改本模板的格式、及模板条件等
    ''' </summary>
    Public Function qx可以修改本模板格式(ByVal MoBanrow As DataRow) As Boolean
        ' Right to change the template's layout and conditions. It is granted to the
        ' administrator, the prefix rule, the owner, or the "可以修改本模板格式" flag. Several other checks
        ' build on this one.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            ' 在现保的体系分配中
            If cj创建权指定编号的(MoBanrow("xitong").ToString, MoBanrow("bianhao").ToString) = True Then
                t = True
            ElseIf MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                ' 所有者                '   所有者拥有此权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            Else
                ' 模板创建者中，
            End If
        Else
        End If
        Return t

    End Function
    ''' <summary>
    ''' 有权直接保存模板
    ''' </summary>
    Public Function qx可以直接保存模板(ByVal MoBanrow As DataRow) As Boolean
        ' Granted with the format right, or with "有权直接保存模板" = "1" together with an explicit
        ' "打开权限只读" = "0", or to the owner. The owner test reads MoBanrow directly, so callers must
        ' pass a row.
        Dim t As Boolean = False
        If qx可以修改本模板格式(MoBanrow) = True Then
            t = True
        Else
            If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "有权直接保存模板") = "1" Then
                If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开权限只读") = "0" Then
                    t = True
                    Return t
                End If
            End If
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                '   所有者拥有此权限
                t = True
            Else
                ' 模板创建者中，
            End If
        End If
        Return t
    End Function
    ''' <summary>
    ''' 是否有保存时检测公式
    ''' </summary>
    Public Function qx用户公式可存(ByVal MoBanrow As DataRow)
        ' Declared without a type, so it returns Object holding a Boolean. It is granted to the
        ' administrator, with the format right, or with the "用户公式可存" flag.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            ' 在现保的体系分配中
            If qx可以修改本模板格式(MoBanrow) = True Then
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "用户公式可存") = "1" Then
                t = True
            Else
                ' 模板创建者中，
            End If
        Else

        End If
        Return t
    End Function
    ''' <summary>
    ''' 有权清除模板
    ''' </summary>
    Public Function qx清空子表数据(ByVal MoBanrow As DataRow)
        ' The format right grants it. Otherwise read-only users are refused before the "清空子表数据"
        ' flag is looked at. Returns Object.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            ' 在现保的体系分配中
            If qx可以修改本模板格式(MoBanrow) = True Then
                t = True
            ElseIf qx是否只读(MoBanrow) = True Then
                t = False
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "清空子表数据") = "1" Then
                t = True

            Else
                ' 模板创建者中，
            End If
        Else

        End If
        Return t
    End Function
    ''' <summary>
    ''' 网页风格的浏览权
    ''' </summary>
    Public Function qx网页风格浏览权(ByVal MoBanrow As DataRow)
        ' The viewing right is required first. With it, the "网页风格浏览权" flag or ownership grants the
        ' right. Returns Object.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            If qx查看表(MoBanrow) = True Then
                If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "网页风格浏览权") = "1" Then
                    t = True
                End If

            Else
                t = False
                Return t
            End If
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
            Else
                ' 模板创建者中，
            End If
        Else

        End If
        Return t
    End Function
    ''' <summary>
    ''' 是否有数据追踪权
    ''' </summary>
    Public Function qx数据追踪权(ByVal MoBanrow As DataRow)
        ' Same pattern as the web-style right: viewing right first, then the "数据追踪权" flag or
        ' ownership.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            If qx查看表(MoBanrow) = True Then
                If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "数据追踪权") = "1" Then
                    t = True
                End If

            Else
                t = False
                Return t
            End If
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
            Else
                ' 模板创建者中，
            End If
        Else

        End If
        Return t
    End Function
    ''' <summary>
    ''' 有权追踪所有系统内建表
    ''' </summary>
    Public Function qx有权追踪所有系统内置表(ByVal MoBanrow As DataRow)
        ' Same pattern: viewing right first, then the "有权追踪所有系统内置表" flag or ownership.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If
        If MoBanrow Is Nothing = False Then
            If qx查看表(MoBanrow) = True Then
                If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "有权追踪所有系统内置表") = "1" Then
                    t = True
                End If

            Else
                t = False
                Return t
            End If
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
            Else
                ' 模板创建者中，
            End If
        Else
        End If
        Return t
    End Function

    ''' <summary>
    ''' 是否有打开查询权限
    ''' </summary>
    Public Function qx打开查询(ByVal MoBanrow As DataRow) As Boolean
        ' Granted to the administrator, the owner, or the flags "可以修改本模板格式" or "打开查询". The system
        ' prefix rule is not consulted here.
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If

        If MoBanrow Is Nothing = False Then

            '   所有者权限
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
                Return t
            End If

            If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "打开查询") = "1" Then
                t = True
            Else
                ' 模板创建者中，
            End If

        Else
        End If
        Return t

    End Function
    ''' <summary>
    ''' 是否有修改查询权限
    ''' </summary>
    Public Function qx修改查询(ByVal MoBanrow As DataRow) As Boolean
        ' Same as qx打开查询, with the "修改查询" flag in place of "打开查询".
        Dim t As Boolean = False
        If byh.qx权限单个("账套报表管理员") = True Then
            t = True
            Return t
        End If

        If MoBanrow Is Nothing = False Then

            '   所有者权限
            If MoBanrow("xitong").ToString = Me.gllei.gShezhi公设置.G_yonghu Then
                t = True
                Return t
            End If
            If bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "可以修改本模板格式") = "1" Then
                ' 对本模板的权限
                t = True
            ElseIf bxt.SetOrGet属性(Me.gllei.gShezhi公设置.G_yonghu, "修改查询") = "1" Then
                t = True
            Else
                ' 模板创建者中，
            End If

        Else
        End If
        Return t

    End Function
    Private Function getXiTongTab() As DataTable
        Dim t As New DataTable
        ' The JiBen_GG rows of this account set that name report systems; their bid and name are
        ' used to label templates.
        t = Me.gllei.GetDataTable("select * from JiBen_GG where Zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'  and biaojiname='账套报表体系名称'")
        Return t
    End Function
    ''' <summary>
    ''' 内容包含 bianhao,name,xitong,quanxian, 及所以者名及体系名
    ''' </summary>
    Public Function Get我的报表共享给我的表(ByVal yongyu As String) As DataTable
        ' Lists the account set's templates, newest first, whose quanxian text contains yongyu
        ' anywhere. Because this is a substring test, an id that is part of a longer id also
        ' matches. xitong is then joined to the system names and to the user names. A found user
        ' name overwrites 系统名称, so user-owned templates show their owner. An empty yongyu returns
        ' Nothing.
        If yongyu = "" Then Exit Function
        Dim tab As New DataTable
        tab = Me.gllei.GetDataTable("select bianhao,name,xitong,quanxian,bid from BaoBiaoName  where Zhangtao='" & zy转义(Me.gllei.gShezhi公设置.G_zhangTao) & "' order by shijian desc")
        Dim newtab As New DataTable
        newtab = tab.Clone

        If tab.Rows.Count > 0 Then
            Dim bbxtr As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            For iii As Integer = 0 To tab.Rows.Count - 1
                If InStr(tab.Rows(iii)("quanxian").ToString, yongyu) > 0 Then
                    Dim br As DataRow
                    br = newtab.NewRow
                    For dd As Integer = 0 To tab.Columns.Count - 1
                        br(dd) = tab.Rows(iii)(dd)
                    Next
                    newtab.Rows.Add(br)
                End If
            Next
            Dim xitongtab As New DataTable
            xitongtab = Me.getXiTongTab()
            If newtab.Rows.Count > 0 Then
                Dim bbtg As New DataTable
                bbtg = Me.gllei.zuo左连接追加列(newtab, "xitong", xitongtab, "bid", "name", "系统名称")

                Dim yonghutab As New DataTable
                yonghutab = Me.gllei.GetDataTable("select Bid,name from yonghu where zhangtao='" & zy转义(Me.gllei.gShezhi公设置.G_zhangTao) & "'")

                bbtg = Me.gllei.zuo左连接追加列(bbtg, "xitong", yonghutab, "bid", "name", "用户名称")
                For iii As Integer = 0 To bbtg.Rows.Count - 1
                    If bbtg.Rows(iii)("用户名称").ToString <> "" Then
                        bbtg.Rows(iii)("系统名称") = bbtg.Rows(iii)("用户名称")
                    End If


                Next

                newtab = bbtg
            End If
        End If
        Return newtab

    End Function
    ' 显示共享概览
    Public Function Show共享概览(ByVal tx体系 As String) As DataTable
        ' Lists a system's templates with the ids of the users named in each quanxian text
        ' (GetId文本串) and their names joined by commas in list order. It returns Nothing when the
        ' system has no templates or the account set has no users.
        Dim tab As New DataTable
        tab = Me.gllei.GetDataTable("select bianhao,name,quanxian from BaoBiaoName  where xitong='" & zy转义(tx体系) & "' and zhangtao='" & zy转义(Me.gllei.gShezhi公设置.G_zhangTao) & "'")
        tab.Columns.Add("用户bid", Type.GetType("System.String"))
        tab.Columns.Add("用户名", Type.GetType("System.String"))
        If tab.Rows.Count > 0 Then
            Dim bbxtr As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
            For iii As Integer = 0 To tab.Rows.Count - 1
                If tab.Rows(iii)("quanxian").ToString <> "" Then
                    bbxtr.GText = tab.Rows(iii)("quanxian").ToString
                    tab.Rows(iii)("用户bid") = bbxtr.GetId文本串
                End If
            Next
            '   取出用户 的名称
            Dim yonghutab As New DataTable

            yonghutab = Me.gllei.GetDataTable("select Name,Bid from yonghu where zhangtao='" & zy转义(Me.gllei.gShezhi公设置.G_zhangTao) & "'")
            If yonghutab.Rows.Count = 0 Then
                Exit Function
            End If
            For iii As Integer = 0 To tab.Rows.Count - 1
                If tab.Rows(iii)("用户bid").ToString <> "" Then
                    Dim ccc As Integer = gllei.ts.ZuShu(tab.Rows(iii)("用户bid").ToString)
                    For ccv As Integer = 1 To ccc
                        Dim tango11 As String = gllei.ts.QuShu(tab.Rows(iii)("用户bid").ToString, ccv)
                        For mm As Integer = 0 To yonghutab.Rows.Count - 1
                            If tango11 = yonghutab.Rows(mm)("Bid").ToString Then
                                If tab.Rows(iii)("用户名").ToString = "" Then
                                    tab.Rows(iii)("用户名") = yonghutab.Rows(mm)("name").ToString
                                Else
                                    tab.Rows(iii)("用户名") = tab.Rows(iii)("用户名") & "," & yonghutab.Rows(mm)("name").ToString
                                End If
                            End If
                        Next
                    Next
                End If
            Next

            Return tab
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    '''  根据模板名字，及指定列取其文本 
    ''' </summary>
    Public Function GetMoBanCol(ByVal MobanBid As String, ByVal col As String) As String
        ' Reads one named column of a template row, without an account-set filter. An empty column
        ' name or a missing row returns "".
        Dim t As String = ""
        If col <> "" Then
            Dim tab As New DataTable
            tab = Me.gllei.GetDataTable("select " & col & " from BaoBiaoName  where bid='" & zy转义(MobanBid) & "' ")
            If tab.Rows.Count > 0 Then
                t = tab.Rows(0)(col).ToString
            Else
            End If
        Else

        End If
        Return t
    End Function

    ' 由子表bid  的文本种，返回其子表的保存条件
    Public Function Getzb子表保存条件(ByVal zbbid As String) As String
        ' Takes a list of sub-table bids and returns their savewhere texts joined by commas, in
        ' the order the database returns them. An empty list returns "".
        Dim t As String = ""
        If zbbid <> "" Then
            Dim coung As Integer = gllei.ts.ZuShu(zbbid)
            Dim sstr As String = ""
            For iii As Integer = 1 To coung
                If sstr = "" Then
                    sstr = " bid='" & zy转义(gllei.ts.QuShu(zbbid, iii)) & "' "
                Else
                    sstr &= " or  bid='" & zy转义(gllei.ts.QuShu(zbbid, iii)) & "' "
                End If

            Next
            Dim tabb As New DataTable
            tabb = gllei.GetDataTable("select savewhere from BaoBiaoZiBiao where " & sstr)
            If tabb.Rows.Count > 0 Then
                For iii As Integer = 0 To tabb.Rows.Count - 1
                    If t = "" Then
                        t = tabb.Rows(iii)("savewhere").ToString
                    Else
                        t &= "," & tabb.Rows(iii)("savewhere").ToString
                    End If

                Next
            End If
        End If
        Return t

    End Function
    ''' <summary>
    ''' 将一个条件文本通过分回分解为表，后两列分别是条件、值
    ''' </summary>
    Public Function GetTJtoTab条件变表(ByVal TiaoJianText As String) As DataTable
        ' Splits "name=value;" text into rows of 条件 and 值, skipping the last segment and any pair
        ' with an empty name or value. For example, "部门=A;类别=;组=B;" yields 部门/A and 组/B. Empty
        ' text gives an empty table with both columns.
        Dim tab As DataTable
        tab = gllei.GetNewDateTableStrOrDouble新表("条件,值", "")
        ' 样例：年度=2008; 月=12 
        If TiaoJianText = "" Then
            Return tab
        End If
        Dim z1 As New TextSet.ZhiFu任意字符分段(";")
        Dim z2 As New TextSet.ZhiFu任意字符分段("=")
        Dim ZoShu As Integer = z1.ZuShu(TiaoJianText)
        For iii As Integer = 1 To ZoShu - 1
            Dim ltj As String = z2.QuShu(z1.QuShu(TiaoJianText, iii), 1)
            Dim lzhi As String = z2.QuShu(z1.QuShu(TiaoJianText, iii), 2)
            If ltj <> "" And lzhi <> "" Then
                Dim bcx As DataRow
                bcx = tab.NewRow
                bcx("条件") = ltj
                bcx("值") = lzhi
                tab.Rows.Add(bcx)
            End If
        Next

        Return tab

    End Function
    ''' <summary>
    ''' 返回 生成的状态，用于后边附加到显示
    ''' </summary>
    Public Function PiLiang批量导出同一模板的子表(ByVal zibiaoBid串 As String, Optional ByVal sc生成文件夹 As Boolean = False, Optional ByVal fl文件夹名 As String = "") As String
        ' Exports the listed sub-tables as .xls files and returns a status report. "未写入" tables
        ' are reported but not exported. "未完成" tables are exported with a "（未完成）" suffix, and
        ' "已完成" tables normally. Tables in any other status are silently skipped but still counted
        ' in the total. Only the first row's template is checked for the viewing right, so all
        ' listed tables are expected to share one template. A cancelled dialog returns "".
        Dim t As String = ""
        If zibiaoBid串 = "" Then Return t
        Dim yes As Boolean = False

        Dim tab As New DataTable
        tab = Me.GetzibiaotabForbid串(zibiaoBid串, " mobanbid,name,Savewhere,ZhuangTai")
        If tab Is Nothing Then
            Return t
        End If
        If tab.Rows.Count = 0 Then
            t = "没有要导出的表，或指定的表已不存在。 "
            Return t
        Else
        End If
        Dim mrow As DataRow = Me.GetMoBanRow(tab.Rows(0)("mobanbid").ToString)
        If mrow Is Nothing = True Then
            t = "要导出的表模板不存在，系统发生错误！"
            Return t
        Else
            If Me.qx查看表(mrow) = False Then
                MsgBox("你没有查看该表的权限，无法进行导出操作", MsgBoxStyle.Information, "提示")
                Return t
            End If
        End If
        If fl文件夹名 = "" Then
            fl文件夹名 = mrow("name").ToString
        End If
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Title = "选择要保存的位置-" & mrow("name").ToString
        SaveFileDialog1.AddExtension = False
        SaveFileDialog1.Filter = "Excel |*.*"

        SaveFileDialog1.FileName = fl文件夹名

        SaveFileDialog1.CheckFileExists = False
        Dim pat As String
        ' The save dialog is used to pick a place: its folder part becomes the export folder and
        ' its file name part becomes the sub-folder name when sc生成文件夹 is True.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pat = SaveFileDialog1.FileName
            fl文件夹名 = System.IO.Path.GetFileName(pat)
            If pat <> "" Then
                pat = System.IO.Path.GetDirectoryName(pat)
            End If
            If pat = "" Then
                t = "指定的路径出错"
                Return t
            End If
        Else
            Return t
        End If
        If sc生成文件夹 = True Then
            ' A trailing backslash is trimmed so the joined path has a single separator.
            If Mid(pat, pat.Length, 1) = "\" Then
                pat = Mid(pat, 1, pat.Length - 1)
            End If
            My.Computer.FileSystem.CreateDirectory(pat & "\" & fl文件夹名)
            pat = pat & "\" & fl文件夹名
        End If

        Dim ghgrid As New FlexCell.Grid
        Dim cound As Integer = 0
        For iii As Integer = 0 To tab.Rows.Count - 1
            If tab.Rows(iii)("ZhuangTai").ToString = "未写入" Then
                If t = "" Then
                    t = "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""未写入""，没有导出意义！" & gllei.ts.H回车() & gllei.ts.H回车()
                Else
                    t = t & "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""未写入""，没有导出意义！" & gllei.ts.H回车() & gllei.ts.H回车()
                End If
            ElseIf tab.Rows(iii)("ZhuangTai").ToString = "未完成" Then
                ' 所谓未完成状态，及公式没有进行重算，系统是无法确定数据是新的，如果要导出未完成数据，系统会给出一个参考数据
                If t = "" Then
                    t = "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""未完成""，公式没有重算，导出数据可能与打开数据不同， 系统无法确定导出数据为最新数据！" & gllei.ts.H回车() & gllei.ts.H回车()
                Else
                    t = t & "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""未完成""，公式没有重算，导出数据可能与打开数据不同， 系统无法确定导出数据为最新数据！" & gllei.ts.H回车() & gllei.ts.H回车()
                End If

                ' One grid is reused: each call reopens the template file, so the previous table's
                ' cells do not carry over beyond what the template file resets.
                Me.Opensj显示数据打开(tab.Rows(iii)("mobanbid").ToString, tab.Rows(iii)("Savewhere").ToString, ghgrid)
                ' Full-width and ASCII colons in table names are replaced with "-" because ":" is
                ' not allowed in Windows file names.
                Call ghgrid.ExportToExcel(pat & "\" & tab.Rows(iii)("name").ToString.Replace("：", "-").Replace(":", "-") & "（未完成）.xls", tab.Rows(iii)("name").ToString.Replace("：", "-").Replace(":", "-") & "（未完成）")
                cound = cound + 1

            ElseIf tab.Rows(iii)("ZhuangTai").ToString = "已完成" Then
                If t = "" Then
                    t = "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""已完成""，可以正确进行导出！" & gllei.ts.H回车() & gllei.ts.H回车()
                Else
                    t = t & "子表 """ & tab.Rows(iii)("name").ToString & """：" & gllei.ts.H回车() & " 状态为 ""已完成""，可以正确进行导出！" & gllei.ts.H回车() & gllei.ts.H回车()
                End If

                Me.Opensj显示数据打开(tab.Rows(iii)("mobanbid").ToString, tab.Rows(iii)("Savewhere").ToString, ghgrid)
                Call ghgrid.ExportToExcel(pat & "\" & tab.Rows(iii)("name").ToString.Replace("：", "-").Replace(":", "-") & ".xls", tab.Rows(iii)("name").ToString.Replace("：", "-").Replace(":", "-"))
                cound = cound + 1
            End If
        Next

        ' The summary compares the number actually exported with the number of rows found.
        If t <> "" Then
            t = t & gllei.ts.H回车() & gllei.ts.H回车() & " 导出表数量：" & cound.ToString & "，共需导出数量" & tab.Rows.Count.ToString & " "

        End If
        Return t

    End Function
    ''' <summary>
    ''' 返回要批量导出相同模板下的子表数据
    ''' </summary>
    Public Function GetzibiaotabForbid串(ByVal zibiaoBid串 As String, Optional ByVal fanhuolie返回数据列 As String = "") As DataTable
        ' Builds an or-filter over the given sub-table bids and returns the chosen columns, or all
        ' columns. An empty list returns Nothing.
        Dim t As DataTable
        If zibiaoBid串 = "" Then Exit Function
        Dim bxxcd As Integer = gllei.ts.ZuShu(zibiaoBid串)
        Dim wheresring As String = ""
        For iii As Integer = 1 To bxxcd
            If wheresring = "" Then
                wheresring = "bid='" & zy转义(gllei.ts.QuShu(zibiaoBid串, iii)) & "' "
            Else
                wheresring &= " or bid='" & zy转义(gllei.ts.QuShu(zibiaoBid串, iii)) & "' "
            End If

        Next
        If fanhuolie返回数据列 = "" Then fanhuolie返回数据列 = " * "
        wheresring = " select " & fanhuolie返回数据列 & " from BaoBiaoZiBiao  where  " & wheresring
        ' 当只选择所有子表对应的一个模板才可以批量
        t = gllei.GetDataTable(wheresring)
        Return t
    End Function


    ''' <summary>
    ''' Reads or writes any single column, named by lei, of a template row in the current account
    ''' set. An empty bid reads as "" and makes the setter do nothing. The setter writes only when a
    ''' row was found.
    ''' </summary>
    Public Property GetAndSet_BaoBiaoName_Lie(ByVal bid As String, ByVal lei As String) As String
        Get
            If bid = "" Then Return ""
            Dim sd As New gl.shuju数据控制
            sd.Begin("BaoBiaoName", "bid='" & zy转义(bid) & "' and zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
            Return sd.row(lei)

        End Get
        Set(ByVal v As String)
            If bid = "" Then Exit Property
            Dim sd As New gl.shuju数据控制
            sd.Begin("BaoBiaoName", "bid='" & zy转义(bid) & "' and zhangtao='" & zy转义(gllei.gShezhi公设置.G_zhangTao) & "'")
            If sd.re.Tables("b").Rows.Count > 0 Then
                sd.row(lei) = v
                sd.update()
            End If
        End Set
    End Property
End Class
