' Manages the users of the yonghu table for one account set (bzt). It covers login password
' checks, password changes, lookups between name, Bid and login id, per-user permission text and
' per-user items in ToSetYongHu. The built-in admin user has no yonghu row; its password and its
' subject per account set live in settings read and written through gllei.R and gllei.W. R and WR
' filter by bzt, so bzt must be set before lookups, while tylei and several list methods filter by
' the global G_zhangTao instead. Permission checks load a text into the single shared bqxtext
' parser and query it, so each call overwrites what the previous one loaded.
Imports gl
Imports TextSet
Imports SetGrid
Public Class YongHu
    ''' <summary>
    ''' Data and settings helper. Every query, every settings read or write, and every list split in
    ''' this class goes through it.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    Dim passlei As New TextSet.PassWordzh2
    ''' <summary>
    ''' New sets its condition to the global account set. The GetRowForBid lookups in the permission
    ''' and form methods use it, so they follow G_zhangTao rather than bzt.
    ''' </summary>
    Public tylei As New TongYong.TongYongData("系统用户管理")
    ''' <summary>
    ''' Account set used by R, WR, the name lookups and GetYongHuCount. When it is empty, those
    ''' return empty results.
    ''' </summary>
    Public bzt As String
    Dim bgset As New SetGrid.SetGrid
    Private bjlms As String
    ''' <summary>
    ''' Holds the last user-selection form so ShowYongHufrom can dispose it before creating the next
    ''' one.
    ''' </summary>
    Private bfrm用户 As frm选择用户
    ''' <summary>
    ''' Shared permission-text parser. Every permission method replaces its GText before querying,
    ''' so results depend on the order of calls within the class.
    ''' </summary>
    Private bqxtext As New TextSet.XMLfast类似("", "||;", "<>")

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' SQL literal; e.g. a'b becomes
    ''' a''b. Every value concatenated into SQL in this class goes through it.
    ''' </summary>
    Private Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Loads the yonghu rows for the bid string and puts the first row's Quanxian into bqxtext. It
    ''' returns GetId文本串 from that text; with no rows the result stays "".
    ''' </summary>
    Public Function get用户可操作主体(ByVal YongHubid As String) As String
        Dim r As String = ""
        Dim Dtab As New DataTable
        Dtab = GetYongHutabfortext(YongHubid)
        If Dtab IsNot Nothing AndAlso Dtab.Rows.Count > 0 Then
            Dim qx As String
            qx = Dtab.Rows(0).Item("Quanxian").ToString
            bqxtext.GText = qx
            r = bqxtext.GetId文本串
        Else

        End If
        Return r
    End Function
    '登陆用的验证函数
    Public Function YangZheng验证(ByVal name As String, ByVal pass As String) As String
        Dim r As String = ""
        If name = "" Then
            r = "请输入用户名。"
            Return r
        End If
        If pass = "" Then
            r = "密码不可以为空"
            Return r
        End If
        If name.ToLower = "admin" Then
            Dim vv As String
            ' The admin password is read from setting 用户账户/admin/zhi1 and passed through Pass解密
            ' with the same 2010 argument that passedit改密码 gives Pass加密. An empty stored value is
            ' compared as is, and since pass is non-empty by now, the check fails.
            vv = gllei.R("用户账户", "admin", "zhi1")
            If vv <> "" Then
                vv = passlei.Pass解密(vv, 2010)
            End If
            If pass = vv Then
                r = ""
            Else
                r = "用户名错误"
            End If
        Else
            Dim bid As String
            Dim jiem As String
            ' Other names are login ids (Nameid). Each is mapped to a Bid in bzt, then the Pass
            ' column read through WR is decrypted and compared. With bzt empty, or with zero or
            ' several matching Nameids, GetbbidForid returns "" and the not-found message is
            ' returned.
            bid = GetbbidForid(name)
            If bid <> "" Then
                jiem = passlei.Pass解密(WR(bid, "pass"), 2010)
                If jiem = pass Then
                    r = ""
                Else
                    r = "解密错误"
                End If
            Else
                r = "没有找到指定的用户id"
            End If
        End If
        Return r
    End Function
    ''' <summary>
    ''' Runs the same checks as YangZheng验证 but takes the yonghu Bid directly, with no Nameid
    ''' lookup. The message for a wrong password differs.
    ''' </summary>
    Public Function YangZheng验证ForBid(ByVal bid As String, ByVal pass As String) As String
        Dim r As String = ""
        If bid = "" Then
            r = "请输入用户名。"
            Return r
        End If
        If pass = "" Then
            r = "密码不可以为空"
            Return r
        End If
        If bid.ToLower = "admin" Then
            Dim vv As String
            vv = gllei.R("用户账户", "admin", "zhi1")
            If vv <> "" Then
                vv = passlei.Pass解密(vv, 2010)
            End If
            If pass = vv Then
                r = ""
            Else
                r = "用户名错误"
            End If
        Else
            If bid <> "" Then
                Dim jiem As String
                jiem = passlei.Pass解密(WR(bid, "pass"), 2010)
                If jiem = pass Then
                    r = ""
                Else
                    r = "输入的密码错误"
                End If
            Else
                r = "用户名没有指定"
            End If
        End If
        Return r
    End Function

    ''' <summary>
    '''   增加用户名与id于表中
    ''' </summary>
    ''' <param name="tab"></param>
    ''' <param name="tabBid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function add增加用户名与id于表中(ByVal tab As DataTable, ByVal tabBid As String) As DataTable
        ' Loads Bid, Nameid and Name for the global account set and adds an admin row named 管理员 so
        ' admin bids resolve too. It then left-joins on tab's tabBid column = bid and appends
        ' nameid and name as 用户id and 用户名.
        If tab.Rows.Count > 0 Then
            Dim Dtabb As New DataTable
            Dtabb = gllei.GetDataTable("select Bid,Nameid,Name from yonghu where zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'")
            Dim rr As DataRow
            rr = Dtabb.NewRow
            rr.Item("bid") = "admin"
            rr.Item("name") = "管理员"
            Dtabb.Rows.Add(rr)
            Return gllei.zuo左连接追加列(tab, tabBid, Dtabb, "bid", "nameid,name", "用户id,用户名")

        Else
        End If
    End Function

    ''' <summary>
    ''' 修改密码 yonghubid:yonghu表的bid
    ''' </summary>
    ''' <param name="yonghubid"></param>
    ''' <param name="NewPass"></param>
    ''' <param name="zhangtao"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function passedit改密码(ByVal yonghubid As String, ByVal NewPass As String, ByVal zhangtao As String) As String
        ' A new admin password goes to the same setting YangZheng验证 reads. Any other user must
        ' exist in bzt (GetNameforBid non-empty) before the Pass column is written. Returns "" on
        ' success or the not-found message.
        Dim r As String = ""
        If yonghubid.ToLower = "admin" Then
            gllei.W("用户账户", "admin", "zhi1", passlei.Pass加密(NewPass, 2010))
        Else
            If GetNameforBid(yonghubid) = "" Then
                r = "指定的用户不存在！"
            Else
                WR(yonghubid, "Pass") = passlei.Pass加密(NewPass, 2010)
            End If
        End If
        Return r
    End Function

    ''' <summary>
    '''   返回一个用户的系统全部属性 如zhuti属性等
    ''' </summary>
    ''' <param name="YHbid">用户bid</param>
    ''' <param name="bxzt">所选账套</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetYonHuRow(ByVal YHbid As String, ByVal bxzt As String) As DataRow
        ' Only the first matching row is returned, and Nothing when no row matches. R below runs
        ' the same query.
        If YHbid <> "" And bxzt <> "" Then
            Dim r As New DataTable
            r = gllei.GetDataTable("select * from yonghu where zhangtao='" + SqlText(bxzt) + "' and Bid='" + SqlText(YHbid) + "'")
            If r.Rows.Count > 0 Then
                Return r.Rows(0)
            Else
                Return Nothing
            End If
        Else
        End If
    End Function


    ''' <summary>
    ''' 返回Yonghu表中一个bid的行对象
    ''' </summary>
    ''' <param name="zt">账套</param>
    ''' <param name="yhbid">用户bid</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function R(ByVal zt As String, ByVal yhbid As String) As DataRow
        ' The base lookup that WR, HSZTbid and the name methods build on: one yonghu row by
        ' account set and Bid, or Nothing when none matches.
        If zt <> "" And yhbid <> "" Then
            Dim rtab As New DataTable

            rtab = gllei.GetDataTable("select * from yonghu where zhangtao='" + SqlText(zt) + "' and Bid='" + SqlText(yhbid) + "'")
            If rtab.Rows.Count > 0 Then
                Return rtab.Rows(0)
            Else
                Return Nothing
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' Default property that reads or writes a user's subject (zhuti) in account set bzt. admin has
    ''' no yonghu row, so its subjects are kept as account-set:subject items in setting
    ''' 用户账户/用户名/Zhi5.
    ''' </summary>
    Default Public Property HSZTbid(ByVal yhbid As String) As String
        '账套管理员返回中的一项 账套和主体
        Get
            If yhbid <> "" Then
                If yhbid.ToLower = "admin" And bzt <> "" Then
                    '2010.07/14日添加 增加admin用户负责帐套功能
                    Dim Zhi As String
                    Zhi = gllei.R("用户账户", "用户名", "Zhi5")
                    '2010.07/14日添加 只有 账套管理员才有此项

                    If Zhi <> "" Then
                        Dim sNum As Integer
                        Dim i As Integer
                        Dim oneStr As String
                        ' Each item is split on ':' into part 1 (the account set) and part 2 (the
                        ' subject); the first item whose part 1 equals bzt wins. E.g. with the
                        ' list written by the setter as "A:s1,B:s2" and bzt = "B", the getter
                        ' returns "s2". With no match it falls through to the yonghu row lookup
                        ' below.
                        sNum = gllei.ts.ZuShu(Zhi)
                        Dim sTR1 As New TextSet.ZhiFu任意字符分段(":")
                        For i = 1 To sNum
                            oneStr = gllei.ts.QuShu(Zhi, i)
                            '1为账套名
                            If sTR1.QuShu(oneStr, 1) = bzt Then
                                Return sTR1.QuShu(oneStr, 2)
                            End If
                        Next
                    Else
                    End If
                End If

                Dim thedata As DataRow
                thedata = Me.R(bzt, yhbid)
                If thedata Is Nothing = False Then
                    Return thedata.Item("zhuti").ToString
                Else
                End If
            Else
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            '账套管理员返回中的一项 账套和主体
            If value <> "" Then
                If yhbid <> "" And bzt <> "" Then
                    If yhbid.ToLower = "admin" Then   '2010.07/14日添加 增加admin用户负责帐套功能
                        '查找此账套所在的行 获取其上的值
                        Dim Zhi As String

                        Zhi = gllei.R("用户账户", "用户名", "Zhi5")

                        ' Drops any existing item for bzt, then appends bzt:value, so each account
                        ' set keeps one entry. E.g. "A:s1,B:s2" with bzt B and value s3:
                        ' Del_WeiText gives "A:s1", which becomes "A:s1,B:s3". An empty value or
                        ' empty bzt writes nothing.
                        Zhi = Del_WeiText(Zhi, 1, bzt)
                        If Zhi = "" Then
                            Zhi = bzt + ":" + value
                        Else
                            Zhi = Zhi + "," + bzt + ":" + value
                        End If
                        gllei.W("用户账户", "用户名", "zhi5", Zhi)
                    Else
                        If value <> "" Then
                            ' For non-admin users the subject is written to the zhuti column
                            ' through WR.
                            WR(yhbid, "zhuti") = value
                        End If
                    End If

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' 成就 读取和写入yonghu表的字段 参数用户yonghu表的bid值
    ''' </summary>
    ''' <param name="bid"></param>
    ''' <param name="Lie"></param>
    ''' <value>Zztid字段返回的是bid值</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WR(ByVal bid As String, ByVal Lie As String) As String
        Get
            ' The getter needs bid, Lie and bzt all non-empty. It returns the named column of the
            ' row R finds, as text, or "" otherwise. Lie must be a yonghu column name, since
            ' DataRow.Item throws for an unknown one.
            Dim r As String = ""
            If bid <> "" And Lie <> "" And bzt <> "" Then
                Dim jihe As DataRow
                jihe = Me.R(bzt, bid)
                If jihe Is Nothing = False Then
                    Return jihe.Item(Lie).ToString
                End If
            Else
            End If
            Return r
        End Get
        Set(ByVal value As String)
            If bid <> "" And Lie <> "" And bzt <> "" Then
                Dim sj As New gl.shuju数据控制
                ' Opens the yonghu rows of bzt with this Bid through shuju数据控制. It sets the column
                ' on brow only when a row was found, then calls update either way; for an unknown
                ' bid no value is set.
                sj.Begin("yonghu", " zhangtao='" & SqlText(bzt) & "' and Bid='" & SqlText(bid) & "'")
                If sj.Count > 0 Then
                    sj.brow.Item(Lie) = value
                End If
                sj.update()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes every item whose Wei-th ':' part equals zhi and rejoins the rest with ",". Returns
    ''' old unchanged when old or zhi is empty, and "" when every item is removed. E.g. old
    ''' "A:1,B:2", Wei 1, zhi "B" gives "A:1".
    ''' </summary>
    Private Function Del_WeiText(ByVal old As String, ByVal Wei As Integer, _
            ByVal zhi As String) As String
        Dim r As String = old
        If old <> "" Then
            If zhi <> "" Then
                Dim n As Integer
                Dim i As Integer
                Dim oneStr As String
                Dim rStr As String
                n = gllei.ts.ZuShu(old)
                rStr = ""
                Dim sTR1 As New TextSet.ZhiFu任意字符分段(":")
                For i = 1 To n
                    oneStr = gllei.ts.QuShu(old, i)
                    If sTR1.QuShu(oneStr, Wei) <> zhi Then
                        If rStr = "" Then
                            rStr = oneStr
                        Else
                            rStr = rStr + "," + oneStr
                        End If
                    Else
                    End If
                Next
                r = rStr
            Else
            End If
        Else
        End If
        Return r
    End Function

    ''' <summary>
    '''   返回一个用户是否有某一个项目的权限 如给(的)财务设置权限 调用时最少要指定一个yh主体
    ''' </summary>
    ''' <param name="quanxian权限名">指定权限字段</param>
    ''' <param name="zt主体">主体不可以为空：如果为空默认当前主体</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property qx权限单个(ByVal quanxian权限名 As String, Optional ByVal zt主体 As String = "") As Boolean
        Get
            ' Checks the logged-in user's permission text from global settings, not a user passed
            ' in. The order is: admin user gives True; empty name gives False; then the
            ' account-admin flag, the account-level entry (empty section), and last the entry
            ' under the subject.
            If gllei.gShezhi公设置.G_yonghu = "admin" Then
                Return True
            End If
            If quanxian权限名 = "" Then
                Return False
            End If
            ' With an empty permission text none of these branches runs, and the getter returns
            ' the Boolean default False.
            If gllei.gShezhi公设置.g_YongHu权限 <> "" Then
                '设置 权限列表text 的text值
                bqxtext.GText = gllei.gShezhi公设置.g_YongHu权限
                Dim qxqx As String = gllei.gShezhi公设置.g_YongHu权限
                ' Key 账套管理员 = "1" in section 账套管理员权限设定 grants every permission.
                If bqxtext.SetOrGet属性("账套管理员权限设定", "账套管理员", True) = "1" Then
                    Return True
                End If

                '检测是否是主体有权 或 项目设置所指定的主体只有权
                If bqxtext.SetOrGet属性("", quanxian权限名, True) = "1" Then
                    Return True
                End If

                ' The subject defaults to the current G_ZhuTi. With no subject at all, only the
                ' account-level checks above could have granted the permission.
                If zt主体 = "" Then
                    zt主体 = gllei.gShezhi公设置.G_ZhuTi
                End If
                If zt主体 = "" Then
                    Return False
                End If
                If bqxtext.SetOrGet属性(zt主体, quanxian权限名, True) = "1" Then
                    Return True
                Else
                    Return False
                End If
            Else
            End If
        End Get
    End Property


    ''' <summary>
    ''' 主要用于 多用户权限设置时 用户点一遍全选那列时 刷新表格用 
    ''' </summary>
    ''' <param name="G">需要设置的表格</param>
    ''' <param name="zt主体"></param>
    ''' <param name="yuan原权"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property setGrid写入读取权限(ByVal G As FlexCell.Grid, ByVal zt主体 As String, Optional ByVal yuan原权 As String = "") As String
        Get
            ' The getter does the writing. Starting from yuan原权, it stores column 1 (the check
            ' value) of each data row under section zt主体 with the key from column 2; row 0 is the
            ' header and is skipped. It returns the merged text and expects the layout built by
            ' the SetGrid…空权限表生成 methods.
            Me.bqxtext.GText = yuan原权
            If G.Rows > 0 Then
                Dim n As Integer
                '变更文件权限 从表格中
                For n = 1 To G.Rows - 1
                    bqxtext.SetOrGet属性(zt主体, G.Cell(n, 2).Text, True) = G.Cell(n, 1).Text
                Next
            Else
            End If
            Return Me.bqxtext.GText
        End Get
        '从 G 中设 返 权
        Set(ByVal value As String)
            ' The setter fills the grid from permission text. Every check cell is first cleared to
            ' "0", so an empty value leaves all rows unticked. Redraw is off during the loops and
            ' turned back on at both exits.
            G.AutoRedraw = False
            Dim i As Integer
            For i = 1 To G.Rows - 1
                G.Cell(i, 1).Text = "0"
            Next
            If value <> "" Then
                '从 数据文本 中返 表格 权
                bqxtext.GText = value
                ' For an account admin every row is ticked, whatever the section entries say.
                If bqxtext.SetOrGet属性("账套管理员权限设定", "账套管理员", True) = "1" Then
                    For i = 1 To G.Rows - 1
                        G.Cell(i, 1).Text = "1"
                    Next
                    G.Refresh()
                    G.AutoRedraw = True
                    Exit Property
                End If

                For i = 1 To G.Rows - 1
                    If bqxtext.SetOrGet属性(zt主体, G.Cell(i, 2).Text, True) = "1" Then
                        G.Cell(i, 1).Text = "1"
                    Else
                        G.Cell(i, 1).Text = "0"
                    End If
                Next
            End If
            G.Refresh()
            G.AutoRedraw = True
        End Set
    End Property


    ''' <summary>
    ''' 根据账套级权限 检测权限
    ''' </summary>
    ''' <param name="quanxian">权限名串</param>
    ''' <param name="quanxianName">权限名</param>
    ''' <param name="YhID">用户id 默认账套管理员处理</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function jiance检测账套级管理(ByVal quanxian As String, ByVal quanxianName As String, Optional ByVal YhID As String = "") As Boolean
        Dim r As Boolean = False
        Dim tRow As DataRow
        Dim bzhi As Boolean
        ' When quanxian is empty, bqxtext keeps whatever it held before; with YhID also empty, the
        ' checks below read that earlier text.
        If quanxian <> "" Then bqxtext.GText = quanxian
        If YhID <> "" Then
            If YhID.ToLower = "admin" Then
                r = True
            Else
                ' Any other user's row comes from tylei, so it is looked up in the global account
                ' set. Its Quanxian is loaded only when quanxian was not supplied, so a supplied
                ' text takes precedence over the stored one.
                tRow = tylei.GetRowForBid(YhID)
                If tRow Is Nothing = False Then
                    If tRow.Item("Quanxian").ToString <> "" Then
                        If quanxian = "" Then bqxtext.GText = tRow.Item("Quanxian").ToString
                        ' Grants on the account-admin flag, or else on the account-level (empty
                        ' section) entry for quanxianName. Subject sections are not consulted
                        ' here.
                        bzhi = (bqxtext.SetOrGet属性("账套管理员权限设定", "账套管理员", True) = "1")
                        If bzhi = True Then
                            r = True
                        Else
                            bzhi = (bqxtext.SetOrGet属性("", quanxianName, True) = "1")
                            If bzhi = True Then
                                r = True
                            Else
                                '目前没有可赋值的账套管理设置 故此处原路返回
                            End If
                        End If
                    Else
                        r = False
                    End If
                Else
                    '目前没有可赋值的账套管理设置 故此处原路返回
                End If
            End If
        Else
            ' With no user given, the same two checks run against the text already in bqxtext.
            bzhi = (bqxtext.SetOrGet属性("账套管理员权限设定", "账套管理员", True) = "1")
            If bzhi = True Then
                r = True
            Else
                bzhi = (bqxtext.SetOrGet属性("", quanxianName, True) = "1")
                If bzhi = True Then
                    r = True
                Else
                    '目前没有可赋值的账套管理设置 故此处原路返回
                End If
            End If
        End If
        Return r
    End Function

    Public Function quanxian是否有权(ByVal Yh As String, ByVal quan权限名 As String, ByVal yh主体 As String) As Boolean
        Dim r As Boolean = False
        ' admin (in any case) gives True, and an empty Yh or permission name gives False.
        ' Otherwise the user's Quanxian from tylei goes to jiance检测账套级管理, which loads it into
        ' bqxtext. The subject check below relies on that load, so the two calls must stay in this
        ' order. Users with no row or with empty text get False.
        If Yh <> "" And quan权限名 <> "" Then
            If Yh.ToLower = "admin" Then
                r = True
            Else
                Dim drow As DataRow
                drow = tylei.GetRowForBid(Yh)
                If drow Is Nothing = False Then
                    If drow.Item("Quanxian").ToString <> "" Then
                        Dim zt_qx As String
                        zt_qx = drow.Item("Quanxian").ToString
                        r = jiance检测账套级管理(zt_qx, quan权限名)
                        If r = True Then
                            r = True
                        Else
                            If bqxtext.SetOrGet属性(yh主体, quan权限名, True) = "1" Then
                                r = True
                            Else
                                '目前没有可赋值的账套管理设置 故此处原路返回
                            End If
                        End If
                    Else
                        '目前没有可赋值的账套管理设置 故此处原路返回
                    End If
                Else
                    '获取不到这个用户
                End If
            End If
        Else
            r = False
        End If
        Return r
    End Function

    ''' <summary>
    ''' bzt takes the argument, but tylei's condition string is built from the global account set at
    ''' construction time, not from zt账套.
    ''' </summary>
    Public Sub New(Optional ByVal zt账套 As String = "")
        bzt = zt账套
        tylei.Col(TongYong.TongYongData.sx属性.条件) = "zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'"
    End Sub


    ''' <summary>
    ''' 获取用户名称返回
    ''' </summary>
    ''' <param name="bid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNameforBid(ByVal bid As String) As String
        Dim r As String = ""
        ' admin (in any case) is answered without a query. An empty bzt returns "", and a missing
        ' row also leaves r as "".
        If bid.ToLower = "admin" Then
            r = "管理员"
            Return r
        End If
        If Trim(bid) <> "" Then
            bid = Trim(bid)
            If bzt <> "" Then
                Dim thedata As New DataTable
                thedata = gllei.GetDataTable("select Name  from yonghu where zhangtao='" & SqlText(bzt) & "' and Bid='" & SqlText(bid) & "'")
                If thedata.Rows.Count > 0 Then
                    Return (thedata.Rows(0).Item("Name").ToString)
                Else
                End If
            Else
                Return ""
            End If
        Else
        End If
        Return r
    End Function

    ''' <summary>
    '''   yonghu表中 根据id返回用户名称
    ''' </summary>
    ''' <param name="id"></param>
    ''' <value>帐套+id=返回名称</value>
    ''' <returns>返回一个名称</returns>
    ''' <remarks></remarks>
    Public Function GetNameforid(ByVal id As String) As String
        ' Looks up by Nameid rather than Bid. With bzt empty, only a message box is shown.
        If id.ToLower = "admin" Then
            Return "管理员"
        End If
        If Trim(id) <> "" Then
            id = Trim(id)
            If bzt <> "" Then
                Dim thedata As New DataTable
                thedata = gllei.GetDataTable("select Name  from yonghu where zhangtao='" & SqlText(bzt) & "' and Nameid='" & SqlText(id) & "'")
                If thedata.Rows.Count > 0 Then
                    Return (thedata.Rows(0).Item("Name").ToString)
                Else
                End If
            Else
                Call MsgBox("未指定账套")
            End If
        Else
        End If
    End Function

    Public Function GetYongHU权限设置文本(ByVal Yhbid As String) As Object
        Dim r As Object = ""
        ' Returns one user's permission text in bzt through WR; it is "" when the user or bzt is
        ' missing.
        r = Me.WR(Yhbid, "Quanxian").ToString
        Return r
    End Function

    ''' <summary>
    ''' 设定 权限列表 权限  只有读取  要修改请用专用写入
    ''' </summary>
    ''' <param name="yhid"></param>
    ''' <param name="zhuti"></param>
    ''' <param name="quanxian权限名称"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property setqx设置一个权限(ByVal yhid As String, ByVal zhuti As String, ByVal quanxian权限名称 As String) As String
        Get
            ' The getter reads one entry (section zhuti, key quanxian权限名称) of the user's stored
            ' Quanxian. The setter loads the stored text, changes one entry and writes the whole
            ' text back, so the other entries are kept.
            Dim r As String = ""
            If yhid <> "" Then
                Dim qx As String
                qx = WR(yhid, "Quanxian").ToString
                bqxtext.GText = qx
                r = bqxtext.SetOrGet属性(zhuti, quanxian权限名称, True)
            Else
            End If
            Return r
        End Get
        Set(ByVal value As String)
            If yhid <> "" Then
                bqxtext.GText = WR(yhid, "Quanxian").ToString
                bqxtext.SetOrGet属性(zhuti, quanxian权限名称, True) = value
                WR(yhid, "Quanxian") = bqxtext.GText
            Else
            End If
        End Set
    End Property

    '''<summary>
    ''' 显示用户窗口 返回所选的用户行对象 
    ''' 可以调用转属性GYONGHUBid 直接获取所选用户的bid
    ''' </summary>
    ''' <param name="findText">默认要指定的用户bid</param>
    ''' <param name="显示的选项卡">默认打开的选项卡；可选值：默认显示表单/人员管理/自建群组/系统组</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShowYongHufrom(ByVal findText As String, Optional ByVal 显示的选项卡 As String = "", Optional ByVal 主体 As String = "", Optional ByVal sel多选 As Boolean = False) As Object
        ' After the modal dialog closes, a single selection returns the user's DataRow from tylei.
        ' A multi-selection returns the GYongHuBid string as is.
        If bfrm用户 Is Nothing = False Then
            bfrm用户.Dispose()
        End If
        bfrm用户 = New frm选择用户(findText, 显示的选项卡, 主体, sel多选)
        bfrm用户.ShowDialog()

        If bfrm用户.GYongHuBid <> "" Then
            If sel多选 = False Then
                Return tylei.GetRowForBid(bfrm用户.GYongHuBid)
            Else
                Return bfrm用户.GYongHuBid
            End If
        Else

        End If
    End Function

    Public Function GetZhuTiName主体名forBid(ByVal bid As String, ByVal Tab As DataTable) As String
        Dim i As Integer
        Dim r As String = ""
        If Tab Is Nothing = True Then
            ' A Nothing Tab is replaced by the full user-and-subject list of the current account
            ' set, so pass a prepared table when calling repeatedly. The first row whose 用户bid
            ' equals bid gives 默认主体; no match gives "".
            Tab = Show包含账套的名("", "")
        End If
        If Tab Is Nothing = False Then
            If bid <> "" Then
                If Tab.Rows.Count > 0 Then
                    For i = 0 To Tab.Rows.Count - 1
                        If Tab.Rows(i).Item("用户bid").ToString = bid Then
                            r = Tab.Rows(i).Item("默认主体").ToString
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
        Return r
    End Function

    Public Function GetAllYongHu(ByVal zt As String) As DataTable
        ' The account set falls back from the argument to bzt, then to the global setting. Nothing
        ' is returned only when all three are empty.
        If zt = "" Then
            zt = bzt
        End If
        If zt = "" Then zt = gllei.gShezhi公设置.G_zhangTao
        If zt = "" Then Return Nothing
        Return gllei.GetDataTable("select name,bid,Nameid from yonghu where zhangtao='" & SqlText(zt) & "'")
    End Function

    ''' <summary>
    ''' 依人员bid串 获取名称串 需要用到人员表b as tybl=tylei.GetAllYongHu("")
    ''' </summary>
    ''' <param name="bid串"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get串bid名称_fortab(ByVal bid串 As String, ByVal yhtab As DataTable) As String
        Dim r As String = ""
        Dim rr As DataRow
        ' Appends an admin row to the caller's own yhtab, so that table gains a row on every call;
        ' it needs bid and name columns. The bid string is split into a one-column table in item
        ' order and left-joined to yhtab to get 用户名. Each name is then passed to AddTextTo串中无就增加
        ' in that order to build the result.
        rr = yhtab.NewRow
        rr.Item("bid") = "admin"
        rr.Item("name") = "管理员"
        yhtab.Rows.Add(rr)
        If bid串 <> "" Then
            Dim Dtab As New DataTable
            Dtab = gllei.GetNewDateTableStrOrDouble新表("bid,name", "")
            Dim n As Integer
            n = gllei.ts.ZuShu(bid串)
            Dim i As Integer
            For i = 1 To n
                Dim xrow As DataRow
                xrow = Dtab.NewRow
                xrow.Item("bid") = gllei.ts.QuShu(bid串, i)
                Dtab.Rows.Add(xrow)
            Next
            Dtab = gllei.zuo左连接追加列(Dtab, "bid", yhtab, "bid", "nameid,name", "用户id,用户名")
            Dim Ename As String = ""
            For i = 0 To n - 1
                Ename = gllei.ts.AddTextTo串中无就增加(Ename, Dtab.Rows(i).Item("用户名").ToString)
            Next
            r = Ename
        Else
            r = ""
        End If
        Return r
    End Function

    ''' <summary>
    ''' 修改后用户表中没有id字段 而是使用nameid 所以 需要从表名中获取bid(bid现在暂时保留 用于减少移植工作)
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetbbidForid(ByVal id As String) As String
        ' Maps a login id (Nameid) to a Bid in bzt. admin returns "admin" without a query, but
        ' only when bzt is set. Any other id needs exactly one matching row, so zero or duplicate
        ' Nameids give "".
        Dim r As String = ""
        If id <> "" Then
            Dim youhuname As New DataTable
            If bzt <> "" Then
                If id.ToLower <> "admin" Then
                    youhuname = gllei.GetDataTable("select Bid from yonghu where zhangtao='" & SqlText(bzt) & "' and Nameid='" & SqlText(id) & "'")
                    If youhuname.Rows.Count = 1 Then
                        r = youhuname.Rows(0).Item("bid").ToString
                    Else

                    End If
                Else
                    Return "admin"
                End If
            Else
            End If
        Else
        End If
        Return r
    End Function

    Public Function Show包含账套的名(ByVal zhuti As String, Optional ByVal YongHubid As String = "") As DataTable
        ' Without a global account set nothing is built. Users (name, bid and Nameid as 用户名称,
        ' 用户bid and 用户id) are joined to ztedit rows of Lei 核算主体 through zhuti and Name, which adds
        ' 默认主体. A non-empty zhuti limits users to that subject, and jp3 is passed unset for the
        ' remaining join slots.
        If gllei.gShezhi公设置.G_zhangTao = "" Then Exit Function
        Dim r As New DataTable
        Dim jp1, jp2, jp3 As gl.gl.Lj_数据库连接结构
        jp1.TabName表名 = "YongHu"
        jp1.FH返回的列 = "name,bid,Nameid"
        jp1.FHb返回的列别名 = "用户名称,用户bid,用户id"
        jp1.Lj连接列 = "zhuti"
        If zhuti <> "" Then
            jp1.tj条件 = " zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' and   zhuti='" & SqlText(zhuti) & "' "
        Else
            jp1.tj条件 = " zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' "
        End If

        jp2.TabName表名 = "ztedit"
        jp2.FH返回的列 = "Zhi1"
        jp2.FHb返回的列别名 = "默认主体"
        jp2.tj条件 = "Lei='核算主体' and zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'"
        jp2.Lj连接列 = "Name"
        If zhuti = "" Then
            r = gllei.GetDataTable( _
                gllei.GetlianJieSQL(jp1, jp2, jp3, jp3, "yonghu.zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "' order by 用户id"))
        Else
            r = gllei.GetDataTable( _
                gllei.GetlianJieSQL(jp1, jp2, jp3, jp3, " YongHu.zhuti='" & SqlText(zhuti) & "' and YongHu.zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'  order by 用户id"))
        End If

        ' When a bid string is given, the result is rebuilt in the order of its items: for each
        ' item the first matching row is copied, and items with no match are dropped. E.g. items
        ' b2,b1 over rows b1,b2 give rows b2,b1. bhm is 1-based, so index 0 stays unused.
        If YongHubid <> "" And r.Rows.Count > 0 Then
            Dim Dtab As New DataTable
            Dtab = r.Clone
            Dim n As Integer
            n = gllei.ts.ZuShu(YongHubid)
            Dim bhm() As String
            ReDim bhm(n)
            Dim i, i2 As Integer
            For i = 1 To n
                bhm(i) = gllei.ts.QuShu(YongHubid, i)
            Next

            For i = 1 To n
                Dim thr As DataRow
                thr = Dtab.NewRow
                For i2 = 0 To r.Rows.Count - 1
                    If r.Rows(i2).Item("用户bid").ToString = bhm(i) Then
                        thr.Item("用户名称") = r.Rows(i2).Item("用户名称")
                        thr.Item("用户bid") = r.Rows(i2).Item("用户bid")
                        thr.Item("用户id") = bhm(i)
                        thr.Item("默认主体") = r.Rows(i2).Item("默认主体")
                        Dtab.Rows.Add(thr)
                        Exit For
                    End If
                Next
            Next

            Return Dtab
        Else
            Return r
        End If
    End Function
    Public Function GetYongHutabfortext(ByVal bid串 As String) As DataTable
        ' Builds one clause per bid, joined with OR. SQL binds AND tighter than OR, so each clause
        ' reads as (Bid and zhangtao). E.g. items a and b give "Bid='a' and zhangtao='Z' or
        ' Bid='b' and zhangtao='Z'". An empty string runs no query.
        If bid串 <> "" Then
            Dim zhi As String = ""
            Dim n, i As Integer
            n = gllei.ts.ZuShu(bid串)
            For i = 1 To n
                If zhi = "" Then
                    zhi = "Bid='" & SqlText(gllei.ts.QuShu(bid串, i)) & "' and zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'"
                Else
                    zhi = zhi & " or Bid='" & SqlText(gllei.ts.QuShu(bid串, i)) & "' and zhangtao='" & SqlText(gllei.gShezhi公设置.G_zhangTao) & "'"
                End If
            Next
            zhi = "select * from yonghu where " & zhi
            Return gllei.GetDataTable(zhi)
        Else
        End If
    End Function


    ''' <summary>
    ''' 设置的项目。在yh用户登陆时 可以在报表浏览器中显示 如 厂商审认定 会检查这个列表
    ''' </summary>
    ''' <param name="YongHu"></param>
    ''' <param name="xm项目名称"></param>
    ''' <param name="nian"></param>
    ''' <param name="zhi1"></param>
    ''' <param name="zhi2"></param>
    ''' <param name="intzhi"></param>
    ''' <param name="beizhu"></param>
    ''' <param name="zhangtao"></param>
    ''' <remarks></remarks>
    Public Sub Addandedit用户个性化(ByVal YongHu As String, ByVal xm项目名称 As String, ByVal nian As String, ByVal zhi1 As String, ByVal zhi2 As String, ByVal intzhi As Integer, ByVal beizhu As String, Optional ByVal zhangtao As String = "")
        ' Writes one per-user item to ToSetYongHu, using the global account set by default. A
        ' missing user, item name or account set shows a message and writes nothing.
        If zhangtao = "" Then zhangtao = gllei.gShezhi公设置.G_zhangTao
        If YongHu = "" Then
            Call MsgBox("用户bid没有指定")
            Exit Sub
        Else

        End If
        If xm项目名称 = "" Then
            Call MsgBox("没有指定 项目名称 ")
            Exit Sub
        End If
        If zhangtao = "" Then
            Call MsgBox("账套没有指定")
            Exit Sub
        End If
        Dim ssq As New shuju数据控制
        Dim tiaojian As String

        ' The condition handed to Begin selects the record to write. Without nian it ignores the
        ' Nian column, yet Nian is still written as "". All fields are then set on brow and saved
        ' with update.
        If nian = "" Then
            tiaojian = "zhangtao='" & SqlText(zhangtao) & "' and XiangMuLei='" & SqlText(xm项目名称) & "' and YongHubid='" & SqlText(YongHu) & "'"
        Else
            tiaojian = "zhangtao='" & SqlText(zhangtao) & "' and XiangMuLei='" & SqlText(xm项目名称) & "' and YongHubid='" & SqlText(YongHu) & "' and Nian='" & SqlText(nian) & "'"
        End If
        ssq.Begin("ToSetYongHu", tiaojian)
        ssq.brow.Item("zhangtao") = zhangtao
        ssq.brow.Item("XiangMuLei") = xm项目名称
        ssq.brow.Item("YongHubid") = YongHu
        ssq.brow.Item("Nian") = nian
        ssq.brow.Item("Zhi1") = zhi1
        ssq.brow.Item("Zhi2") = zhi2
        ssq.brow.Item("intzhi") = intzhi
        ssq.brow.Item("beizhu") = beizhu
        ssq.update()

    End Sub

    Public Function GetYongHu用户个性化表(ByVal YongHu As String, ByVal Xm项目名称 As String, ByVal Nian As String, Optional ByVal zhangtao As String = "") As DataTable
        ' Refreshes the global settings before the default account set is taken from them. Nian
        ' and the item name are optional filters: empty means every year or every item of that
        ' user.
        gllei.GetG_SheZhi得到设置()
        If zhangtao = "" Then zhangtao = gllei.gShezhi公设置.G_zhangTao
        If YongHu = "" Then
            Call MsgBox("用户bid没有指定")
            Exit Function
        Else

        End If
        If zhangtao = "" Then
            Call MsgBox("账套没有指定")
            Exit Function
        End If
        Dim ssql As String
        ssql = "select * from ToSetYongHu where zhangtao='" & SqlText(zhangtao) & "' and YongHubid='" & SqlText(YongHu) & "'"
        If Nian <> "" Then
            ssql = ssql & " and Nian='" & SqlText(Nian) & "'"
        End If
        If Xm项目名称 <> "" Then
            ssql = ssql & " and XiangMuLei='" & SqlText(Xm项目名称) & "'"
        End If
        Dim ddd As New DataTable
        ddd = gllei.GetDataTable(ssql)
        Return ddd
    End Function

    Public Sub SetGrid主体级空权限表生成(ByVal g As FlexCell.Grid)
        Dim nu As Integer
        Dim atext As String
        ' Builds an empty subject-level grid: row 0 is the header plus one row per name. Column 0
        ' is hidden, column 1 is a checkbox (blank means not granted), column 2 holds the name and
        ' column 3 the description; columns 2 and 3 are locked. setGrid写入读取权限 reads and writes
        ' columns 1 and 2 of this layout.
        atext = "主体管理员,主体内项目设置,主体内项目明细维护,主体内部门设置"
        nu = gllei.ts.ZuShu(atext)
        g.Rows = nu + 1
        g.Cols = 4
        bgset.setGeShi("是否有权,权限名称,说明", "", g, True)
        bgset.Celltype("是否有权", g) = FlexCell.CellTypeEnum.CheckBox
        Dim i As Integer
        For i = 1 To nu
            g.Cell(i, 1).Text = ""
            g.Cell(i, 2).Text = gllei.ts.QuShu(atext, i)
        Next
        g.Column(0).Visible = False
        g.ExtendLastCol = True
        bgset.AutoFit自动调整列宽(g)
        g.Column(2).Locked = True
        g.Column(3).Locked = True
    End Sub

    '用 账套管理员权限设定 取代 原有权限
    Public Sub SetGrid账套级空权限表生成(ByVal g As FlexCell.Grid)
        Dim nu As Integer
        Dim atext As String
        ' Only a logged-in admin gets the 账套管理员 row, so only admin can grant the flag that the
        ' permission checks treat as granting everything. The grid layout matches the
        ' subject-level one.
        If gllei.gShezhi公设置.G_yonghu.ToLower = "admin" Then
            atext = "账套管理员,账套报表管理员,账套级项目维护,账套级项目设置,用户设置,我的报表维护,打开报表体系"
        Else
            atext = "账套报表管理员,账套级项目维护,账套级项目设置,用户设置,我的报表维护,打开报表体系"
        End If

        nu = gllei.ts.ZuShu(atext)
        g.Rows = nu + 1
        g.Cols = 4
        bgset.setGeShi("是否有权,权限名称,说明", "", g, True)
        bgset.Celltype("是否有权", g) = FlexCell.CellTypeEnum.CheckBox
        Dim i As Integer
        For i = 1 To nu
            g.Cell(i, 1).Text = ""
            g.Cell(i, 2).Text = gllei.ts.QuShu(atext, i)
        Next
        g.Column(0).Visible = False
        g.ExtendLastCol = True
        bgset.AutoFit自动调整列宽(g)
        g.Column(2).Locked = True
        g.Column(3).Locked = True
    End Sub
    Public Function GetYongHuCount() As Integer
        ' Counts the non-null Nameid values of bzt users, returning 0 when bzt is empty. Val turns
        ' the scalar's text into a number before CInt.
        If bzt = "" Then Return 0
        Dim rtab As New DataTable
        rtab = gllei.GetDataTable("select count(Nameid) from yonghu where zhangtao='" & SqlText(bzt) & "'")
        Return CInt(Val(rtab.Rows(0).Item(0).ToString))
    End Function
End Class
