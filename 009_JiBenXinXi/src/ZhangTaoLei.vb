' Maintains the account sets stored as rows of table edit with lei='帐套管理'. In these rows zhi1
' holds the display name, name holds the identifier, zhi5 the company, shijian the start date and
' zhi4 the default marker. The class translates between names and identifiers and fills list
' boxes, combo boxes and FlexCell grids. It derives closing dates from the '结帐记录' rows in ztedit,
' and copies or renames the rows of a fixed list of tables through their zhangtao column. The
' constructor loads mylei's settings and creates GBzy, which Save and del depend on.
Imports TongYong
Public Class ZhangTaoLei
    ''' <summary>
    ''' mylei is the instance whose settings the constructor loads; combangding later reads the
    ''' configured default account set from it.
    ''' </summary>
    Dim mylei As New gl.gl(True)
    Dim lei As New gl.gl(True)
    ''' <summary>
    ''' Only Add uses bxty; the field list "zhi5,shijian,Lei" sets the order in which Add joins its
    ''' values.
    ''' </summary>
    Public bxty As New TongYong.TongYong数据("edit", " lei='帐套管理' ", "name", "", "", "zhi1", "账套名称", "账套增加", "zhi5,shijian,Lei", "单位名称,启用时间", True, "", "", "", False, "", True)
    Public GBzy As TongYong.TongYongData
    Public Sub New()
        mylei.GetG_SheZhi得到设置()
        GBzy = New TongYong.TongYongData("账套管理")
    End Sub

    ''' <summary>
    ''' tab当前 is the 1-based position of the table in Copyzt's list and tab总 the number of list
    ''' entries; bi当前 is the 1-based row being copied out of zi总 rows in that table.
    ''' </summary>
    Public Event copy得制进度(ByVal filename As String, ByVal tab当前 As Integer, ByVal tab总 As Integer, ByVal bi当前 As Integer, ByVal zi总 As Integer)
    Public Event CopyEnd完成()
    ''' <summary>
    ''' Replaces zt2's rows with copies of zt1's rows, table by table. When either argument is empty
    ''' nothing runs and no event fires; no return value is assigned in any path.
    ''' </summary>
    Public Function Copyzt(ByVal zt1 As String, ByVal zt2 As String) As String
        If zt1 <> "" And zt2 <> "" Then
            ' Edit uses the same comma-separated list to rename; every table in it must have a
            ' zhangtao column, and a table added to one list is not covered by the other.
            Dim s As String = "caigoufujia,CaiGouJihuaTabelRow,CaiGouJihuaTabTou,cailiaoleibie,cailiaoshenqing,cangku,filesave,FuZhuHeSuanSheZhi,jihua,keshang,liaodan,linshiliaodan,qichu,ruku,rukubiaoti,ShenPiLiuSet,xiangmuleibie,xiaoxi,yanshoudanbiaoti,yanshoudanbiaotou,yuchuku,zidingyixiangmu,ztedit,chukugongyingshang,ipconfig,newztedit"
            Dim Tzushu As String = lei.ts.ZuShu(s)
            Dim t As String
            For i As Integer = 1 To Tzushu
                t = lei.ts.QuShu(s, i)
                If t <> "" Then
                    ' Deleting the target rows first makes the copy a replacement, so running it
                    ' twice does not duplicate rows.
                    lei.SQLdel("delete " + t + "  where zhangtao='" + Replace(zt2, "'", "''") + "'")
                    Dim tabOld As New DataTable
                    tabOld = lei.GetDataTable("select * from " + t + " where zhangtao='" + Replace(zt1, "'", "''") + "'")
                    If tabOld.Rows.Count > 0 Then
                        ' Selecting zt2's rows, which are now gone, yields an empty table with the
                        ' right schema, and the command builder derives the INSERT command from
                        ' this select.
                        Dim CaozuoAdapter As New SqlClient.SqlDataAdapter("select * from " + t + " where zhangtao='" + Replace(zt2, "'", "''") + "'", lei.GConn)
                        Dim CaoZuoCommandBiulder As New SqlClient.SqlCommandBuilder(CaozuoAdapter)
                        Dim ds As New DataTable

                        If lei.GConn.State = ConnectionState.Closed Then lei.GConn.Open()
                        CaozuoAdapter.Fill(ds)
                        lei.GConn.Close()
                        ' Both tables come from "select *" on the same table, so column positions
                        ' line up. For columns id, zhangtao, name this gives Bh=0 and zth=1.
                        Dim lie As Integer = ds.Columns.Count
                        Dim Bh As Integer
                        Dim zth As Integer
                        For a As Integer = 0 To lie - 1
                            If tabOld.Columns(a).ColumnName.ToLower = "id" Then
                                Bh = a
                            End If
                            If tabOld.Columns(a).ColumnName.ToLower = "zhangtao" Then
                                zth = a
                            End If
                        Next
                        For b As Integer = 0 To tabOld.Rows.Count - 1
                            RaiseEvent copy得制进度(t, i, Tzushu, b + 1, tabOld.Rows.Count)
                            Dim NewGridRow As DataRow = ds.NewRow
                            ' The zhangtao column gets zt2, the id column is left unset so the new
                            ' row does not carry the source id, and every other column is copied
                            ' by position.
                            For a As Integer = 0 To lie - 1
                                If a = zth Then
                                    NewGridRow(a) = zt2
                                ElseIf a = Bh Then
                                Else
                                    NewGridRow(a) = tabOld.Rows(b)(a)
                                End If
                            Next
                            ds.Rows.Add(NewGridRow)
                        Next
                        If lei.GConn.State = ConnectionState.Closed Then lei.GConn.Open()
                        ' All added rows go to the database as inserts in this one Update call,
                        ' after every row of the table has been built.
                        CaozuoAdapter.Update(ds)
                        lei.GConn.Close()
                    End If
                End If
            Next
            RaiseEvent CopyEnd完成()
        Else

        End If
    End Function
    ''' <summary>
    ''' Returns True when ztedit has at least one '核算主体' row for the account set; an empty argument
    ''' returns the Boolean default, False.
    ''' </summary>
    Public Function jc账面中是否包含核算主体(ByVal zhangtaoBID As String) As Boolean
        If zhangtaoBID <> "" Then
            Dim da As New DataTable
            da = lei.GetDataTable("select top 1 Name from ztedit where zhangtao='" + Replace(zhangtaoBID, "'", "''") + "' and lei='核算主体'")
            If da.Rows.Count > 0 Then
                jc账面中是否包含核算主体 = True
            Else
                jc账面中是否包含核算主体 = False
            End If
        Else
        End If
    End Function
    '得到本年期初月份(string类型）；年份小于帐套启用期时返回1
    Function GetBenNianQiChu本年期初月份(ByVal zt As String, ByVal nian As String) As String
        ' Returns the start month only for the start year and "1" for every other year, earlier or
        ' later. A start date of 2023-05-01 gives "5" for 2023 and "1" for 2024.
        If Year(Me.RiQi(zt)) = nian Then
            GetBenNianQiChu本年期初月份 = Month(lei.R("帐套管理", zt, "shijian"))
        Else
            GetBenNianQiChu本年期初月份 = "1"
        End If
    End Function
    Function GetDaiJiezhangdate待结账日期(ByVal zt As String) As Date
        ' End of the month after the last closed one, e.g. closed 2024-03 gives 2024-04-30 and
        ' closed 2024-04 gives 2024-05-31.
        GetDaiJiezhangdate待结账日期 = JieZhangjindatetodate(zt).AddMonths(2).AddDays(-1)
    End Function
    '得到帐套最后一条结帐记录所在月的时间
    '        zt：要查询的帐套
    '当该帐没有结帐记录时返回帐套启用时间的上一月
    '返回值为date类型
    Function JieZhangjindatetodate(ByVal zt As String, Optional ByVal Jq精确月末 As Boolean = False) As Date
        If zt <> "" Then
            Dim ds As New DataSet
            ' Sorting by nian and then by zhi1 cast to int puts the latest closed month last; as
            ' plain text, "10" would sort before "9".
            mylei.GetDataSet(ds, "select * from ztedit where zhangtao='" & Replace(zt, "'", "''") & "' and lei='帐套流程控制' and name='结帐记录' order by nian, cast(zhi1 as int)", "b")
            If ds.Tables("b").Rows.Count > 0 Then
                '结帐记录最后一月
                JieZhangjindatetodate = ds.Tables("b").Rows(ds.Tables("b").Rows.Count - 1).Item("nian").ToString & "-" _
                & ds.Tables("b").Rows(ds.Tables("b").Rows.Count - 1).Item("zhi1").ToString & "-1"
            Else
                ' With no closing record, the first day of the month before the start month counts
                ' as the last closed month. A start in 2024-05 gives 2024-04-01, and a start in
                ' 2024-01 gives 2023-12-01.
                Dim DateqiyongRIQI As Date = Me.RiQi(zt)
                If DateqiyongRIQI.Month > 1 Then
                    JieZhangjindatetodate = DateqiyongRIQI.Year & "-" & DateqiyongRIQI.Month - 1 & "-1"
                Else
                    JieZhangjindatetodate = (DateqiyongRIQI.Year - 1) & "-12" & "-1"
                End If
            End If
            ' Moves the result to the last day of its month, so 2024-02-01 becomes 2024-02-29.
            If Jq精确月末 Then
                JieZhangjindatetodate = JieZhangjindatetodate.Year & "-" & JieZhangjindatetodate.Month & "-" & Date.DaysInMonth(JieZhangjindatetodate.Year, JieZhangjindatetodate.Month)
            End If
        Else
        End If
    End Function
    '结帐,返回--"表示OK ,其他字符表示失败
    Function RunJieZhang(ByVal zt As String) As String
        ' Returns "" for any non-empty name; the only check made is for an empty name.
        RunJieZhang = ""
        If zt = "" Then
            RunJieZhang = "指定的帐套不能为空"
            Exit Function

        End If
    End Function
    '反结帐,返回--"表示OK ,其他字符表示失败
    Function RunFanJieZhang(ByVal zt As String) As String
        RunFanJieZhang = ""
        If zt = "" Then
            RunFanJieZhang = "指定没帐套不能为空"
            Exit Function

        End If
    End Function
    '取得帐套最后结帐的年月
    Function JieZhangjindate(ByVal zt As String) As String
        ' Runs the same query as JieZhangjindatetodate but returns text such as "2024年3月". With no
        ' record it returns a message string, and an empty argument returns Nothing.
        If zt <> "" Then
            Dim ds As New DataSet
            lei.GetDataSet(ds, "select * from ztedit where zhangtao='" & Replace(zt, "'", "''") & "' and lei='帐套流程控制' and name='结帐记录' order by nian, cast(zhi1 as int)", "b")
            If ds.Tables("b").Rows.Count > 0 Then
                '结帐记录最后一月
                JieZhangjindate = ds.Tables("b").Rows(ds.Tables("b").Rows.Count - 1).Item("nian").ToString & "年" _
                & ds.Tables("b").Rows(ds.Tables("b").Rows.Count - 1).Item("zhi1").ToString & "月"
            Else
                JieZhangjindate = "指定帐套尚没有进行过结帐"
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' Clearing the list first keeps repeated calls from adding duplicates; rows are added in the
    ''' order the query returns them.
    ''' </summary>
    Sub ZangTaoTable(ByVal listb As ListBox)
        Dim ds As New DataSet
        lei.GetDataSet(ds, "select * from edit where lei='帐套管理'", "zt")
        listb.Items.Clear()
        If ds.Tables("zt").Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To ds.Tables("zt").Rows.Count - 1
                listb.Items.Add(ds.Tables("zt").Rows(i).Item("zhi1"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Row 0 is the header and column 0 is squeezed to width 1, so data row i+1 shows the zhi1 of
    ''' the table's row i.
    ''' </summary>
    Sub ZhangtoToGrid(ByVal g As FlexCell.Grid)
        Dim tab As New DataTable
        tab = lei.GetDataTable("select * from edit where lei='帐套管理'")
        g.Rows = 1
        g.Cols = 2
        g.Column(0).Width = 1
        g.Cell(0, 1).Text = "账套名称"
        If tab.Rows.Count > 0 Then
            g.Rows = tab.Rows.Count + 1
            Dim i As Integer
            For i = 0 To tab.Rows.Count - 1
                g.Cell(i + 1, 1).Text = tab.Rows(i).Item("zhi1").ToString
            Next
        End If

        ' Locking and whole-row selection make the grid a read-only picker.
        g.Locked = True
        g.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    End Sub
    ''' <summary>
    ''' Returns the number of account set rows, queried through mylei.
    ''' </summary>
    Function count() As Integer
        Dim ds As New DataSet
        mylei.GetDataSet(ds, "select * from edit where lei='帐套管理'", "zt")
        Return ds.Tables("zt").Rows.Count
    End Function
    '检测该帐套在指定的时间点时，是否已经有进行结帐
    '当已经结帐返回-false,否则返回-true
    Function JianCe(ByVal zt As String, ByVal ShiJian As Date) As Boolean
        ' An empty account set name skips the check and returns the Boolean default, False, which
        ' reads as already closed.
        If zt <> "" Then
            ' Compared against the last day of the last closed month, e.g. closing 2024-03 gives
            ' 2024-03-31, so 2024-03-15 returns False.
            Dim da As Date = Me.JieZhangjindatetodate(zt, True)
            ' The dates are compared without the time of day, and a date equal to the last closed
            ' day also counts as closed.
            If da >= ShiJian.Date Then
                JianCe = False
            Else
                JianCe = True
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' An empty id adds a new row; otherwise the existing row is edited. Any error text from GBzy
    ''' is shown in a message box and the save stops.
    ''' </summary>
    Sub Save(ByVal id As String, ByVal Name As String, ByVal QiYongRi As Date, ByVal DanWeiName As String)
        Dim s3 As String
        If id = "" Then
            GBzy.Add()
        Else
            s3 = GBzy.edit(id)
            If s3 <> "" Then MsgBox(s3, vbInformation, "提示") : Exit Sub
        End If
        GBzy.GBRow("zhi1") = Name
        GBzy.GBRow("zhi5") = DanWeiName
        ' The start date is written only for a new row, so editing never changes shijian.
        If id = "" Then
            GBzy.GBRow("shijian") = QiYongRi
        End If
        GBzy.GBRow("lei") = "帐套管理"
        s3 = GBzy.update("")
        If s3 <> "" Then MsgBox(s3, vbInformation, "提示") : Exit Sub
    End Sub
    Sub Add(ByVal name As String, ByVal QiYongRi As Date, ByVal DanWeiName As String)
        Dim s2 As String = ""
        ' The values follow the bxty field order zhi5, shijian, Lei, joined by "<,>|^". A
        ' non-empty result is an error message.
        s2 = bxty.Add("", name, DanWeiName & "<,>|^" & lei.ts.DateToZhengChang得到正常日期(QiYongRi, "") & "<,>|^帐套管理", "", "", "", "")
        If s2 <> "" Then
            MsgBox(s2, MsgBoxStyle.Exclamation, "提示信息")
        Else
            MsgBox("增加成功", MsgBoxStyle.Information, "提示")
        End If
    End Sub
    ''' <summary>
    ''' Checks the inputs in order: both names are required, the account name may be at most 20
    ''' characters and the company name at most 30. It returns the first failure message and assigns
    ''' nothing on success.
    ''' </summary>
    Function Edit(ByVal YuanName As String, ByVal name As String, ByVal GongSiName As String) As String
        ''修改账套的表结构-修改前检测名称是否存在，账本管理中的账套是否修改
        If Trim(name) = "" Then
            Edit = "请指定账套名称！"
            Exit Function
        End If
        If Trim(GongSiName) = "" Then
            Edit = "请指定公司名称！"
            Exit Function
        End If
        If Len(Trim(name)) > 20 Then
            Edit = "账套名称长不可以大于20"
            Exit Function
        End If
        If Len(Trim(GongSiName)) > 30 Then
            Edit = "公司名称长不可以大于30"
            Exit Function
        End If
        If lei.ts.Gj关键字符检测(name) Then Edit = "账套名不可以包含：/\:?*""<>|%!,' 字符" : Exit Function
        ' The old name must exist. A new name different from the old one must not already be in
        ' use.
        If lei.R("帐套管理", YuanName, "name") = "" Then
            Edit = "要修改的账套不存在！"
            Exit Function
        ElseIf YuanName <> name Then
            If lei.R("帐套管理", name, "name") <> "" Then
                Edit = "要修改的账套名称已存在"
                Exit Function
            End If

        End If
        ' Both writes are keyed by the old name, so the company must be updated before the name
        ' changes.
        lei.W("帐套管理", YuanName, "zhi5", Trim(GongSiName))
        lei.W("帐套管理", YuanName, "name", Trim(name))

        ' After a rename, every listed table's zhangtao values move from the old name to the
        ' trimmed new name.
        If YuanName <> name Then

            Dim biaoname, s As String
            s = "caigoufujia,CaiGouJihuaTabelRow,CaiGouJihuaTabTou,cailiaoleibie,cailiaoshenqing,cangku,filesave,FuZhuHeSuanSheZhi,jihua,keshang,liaodan,linshiliaodan,qichu,ruku,rukubiaoti,ShenPiLiuSet,xiangmuleibie,xiaoxi,yanshoudanbiaoti,yanshoudanbiaotou,yuchuku,zidingyixiangmu,ztedit,chukugongyingshang,ipconfig,newztedit"
            Dim Tzushu As String = lei.ts.ZuShu(s)
            For i As Integer = 1 To Tzushu
                biaoname = lei.ts.QuShu(s, i)
                If biaoname <> "" Then
                    lei.UpDatadata("update " & biaoname & " set zhangtao='" & Trim(name) & "' where zhangtao='" & Replace(YuanName, "'", "''") & "'")
                End If
            Next
        End If
    End Function
    '得到指定帐套的启用日期-DATE类型
    '        name:要得到启用日期的帐套的名称
    Default Public Property RiQi(ByVal name As String) As Date
        Get
            Try
                ' An empty stored start date leaves the Date default. A failed conversion shows
                ' the message box and also returns the default.
                If mylei.R("帐套管理", Trim(name), "shijian") <> "" Then RiQi = mylei.R("帐套管理", Trim(name), "shijian")

            Catch ex As Exception
                MsgBox("您的系统时间设置可能存在问题，请不要将系统时间设为个性化显示(您电脑右下角时间显示不正常)！", MsgBoxStyle.Critical, "错误")
            End Try
        End Get
        Set(ByVal Value As Date)
            ' Any date stored here is reduced to the first of its month, and an empty date writes
            ' nothing.
            If Value <> Nothing Then mylei.W("帐套管理", Trim(name), "shijian", Value.Year & "-" & Value.Month & "-1")
        End Set
    End Property

    Function del(ByVal id As String) As String

        ' Deletion is refused while the account set still has '核算主体' rows in ztedit. Otherwise
        ' GBzy.del's result text is returned.
        If jc账面中是否包含核算主体(id) Then
            del = "请先清空该账套中的核算主体，再对账套进行删除！"
        Else
            del = GBzy.del(id, False, "", False, "")
            If del <> "" Then
                del = del
            Else

            End If
        End If
    End Function
    Property ShuoMing(ByVal name As String) As String
        Get
            ShuoMing = mylei.R("帐套管理", name, "5")
        End Get
        Set(ByVal Value As String)
            mylei.W("帐套管理", name, "5", Value)
        End Set
    End Property
    ''' <summary>
    ''' Looks up the first row whose zhi1 equals the name and returns its name column, or "" when
    ''' there is none.
    ''' </summary>
    Public Function getBID固定号(ByVal name As String) As String
        getBID固定号 = ""
        Dim t1 As New DataTable
        t1 = lei.GetDataTable("select * from edit where lei='帐套管理' and Zhi1='" + Replace(name, "'", "''") + "' ")
        If t1.Rows.Count > 0 Then

            getBID固定号 = t1.Rows(0)("name").ToString

        Else
        End If
    End Function
    ''' <summary>
    ''' The reverse of getBID固定号: it returns zhi1 for the row whose name equals bid, or "" when
    ''' there is none.
    ''' </summary>
    Public Function getname(ByVal bid As String) As String
        getname = ""
        Dim t1 As New DataTable
        t1 = lei.GetDataTable("select * from edit where lei='帐套管理' and name='" + Replace(bid, "'", "''") + "' ")
        If t1.Rows.Count > 0 Then
            getname = t1.Rows(0)("zhi1").ToString
        Else
        End If
    End Function
    Sub combangding(ByVal com As ComboBox)
        Dim k As New gl.KongJian
        Dim tab As New DataTable
        Dim i As Integer
        tab = mylei.GetDataTable("select * from edit where lei='帐套管理'")
        com.Items.Clear()
        ' With no rows the combo box is only cleared and its Enabled state is left unchanged.
        If tab.Rows.Count > 0 Then
            com.Enabled = True
            For i = 0 To tab.Rows.Count - 1
                com.Items.Add(tab.Rows(i).Item("zhi1"))
            Next

            ' The configured default is selected only when its lookup returns a non-empty zhi1.
            ' Otherwise the selection falls back to morenzhangtao.
            If mylei.gShezhi公设置.moren默认账套 <> "" Then
                If lei.R("帐套管理", mylei.gShezhi公设置.moren默认账套, "zhi1") = "" Then

                    k.combo(com, Me.morenzhangtao)

                Else
                    k.combo(com, mylei.gShezhi公设置.moren默认账套)
                End If
            Else
                k.combo(com, Me.morenzhangtao)
            End If
        End If
    End Sub
    Property morenzhangtao() As String
        Get
            morenzhangtao = ""
            Dim tab As New DataTable
            ' The row with the lowest zhi4 comes first, and the third column of that row is
            ' returned.
            tab = mylei.GetDataTable("select * from edit where lei='帐套管理' order by zhi4")
            If tab.Rows.Count > 0 Then
                morenzhangtao = tab.Rows(0).Item(2).ToString
            Else
            End If
        End Get
        Set(ByVal value As String)
            ' For a known value, every row's zhi4 is first set to 2 and then the chosen row's is
            ' set to 1. Sorting by zhi4 in the getter therefore puts the chosen row first.
            If mylei.R("帐套管理", value, "0") <> "" Then
                Dim da As New SqlClient.SqlDataAdapter
                If lei.GConn.State = ConnectionState.Closed Then lei.GConn.Open()
                da.UpdateCommand = New SqlClient.SqlCommand("update edit set zhi4=2 where lei='帐套管理'", lei.GConn)
                da.UpdateCommand.ExecuteNonQuery()
                mylei.W("帐套管理", value, "4", "1")
                lei.GConn.Close()
            Else
            End If
        End Set
    End Property

    ReadOnly Property GetNameOrID(ByVal ID As String) As String
        Get
            GetNameOrID = ""
            ' Maps an identifier (name column) to its display name (zhi1); an empty or unknown ID
            ' gives "".
            If ID <> "" Then
                Dim t1 As New DataTable
                t1 = mylei.GetDataTable("select * from edit where lei='帐套管理' and Name='" & Replace(ID, "'", "''") & "'")
                If t1.Rows.Count > 0 Then
                    GetNameOrID = t1.Rows(0)("Zhi1").ToString
                Else
                End If
            Else
            End If
        End Get
    End Property
    '通过帐套名称，得到帐套的ID
    ReadOnly Property GetIDOrName(ByVal Name As String) As String
        Get
            GetIDOrName = ""
            ' Maps a display name (zhi1) to its identifier (name column); an empty or unknown Name
            ' gives "".
            If Name <> "" Then
                Dim t1 As New DataTable
                t1 = mylei.GetDataTable("select * from edit where lei='帐套管理' and zhi1='" + Replace(Name, "'", "''") + "'")
                If t1.Rows.Count > 0 Then
                    GetIDOrName = t1.Rows(0)("name").ToString
                Else
                End If
            Else
            End If
        End Get
    End Property

End Class
