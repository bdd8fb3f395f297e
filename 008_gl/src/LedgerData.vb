Option Strict Off
Imports System.Net
Imports System.Data.SqlClient

''' <summary>
''' Holds two kinds of helpers. One kind reads and writes the edit and ztedit settings tables
''' through the shared connection Conn. The other kind works on DataTables in memory: filtering,
''' grouping by code, totalling and joining tables on a code column. Most table routines take their
''' column lists as strings, looping from 1 to ts.ZuShu and reading each item with ts.QuShu, the
''' same form this class builds by joining names with ",". The merge routines expect their inputs
''' sorted by code, which they usually get from ToDataTabDesc.
''' </summary>
Public Class gl
    ''' <summary>
    ''' The constructor sets this to Conn, but the methods below open, use and close Conn directly
    ''' rather than this field.
    ''' </summary>
    Public GConn As New System.Data.SqlClient.SqlConnection
    Public mypass As New TextSet.PassWordzh
    ''' <summary>
    ''' TextSet helper whose ZuShu and QuShu calls drive the column-list loops throughout the class.
    ''' </summary>
    Public ts As New TextSet.TextSet

    ''' <summary>
    ''' With du读取公设置 True, the constructor copies the shared G_Shezhi and G_TY保存 into gShezhi公设置 and
    ''' G_TongYong通用表. Otherwise those fields keep their default values until GetG_SheZhi得到设置 or
    ''' GetG_TongYong得到通用表 is called.
    ''' </summary>
    Public Sub New(Optional ByVal du读取公设置 As Boolean = False)
        GConn = Conn
        If du读取公设置 = True Then
            GetG_SheZhi得到设置()
            GetG_TongYong得到通用表()
        End If


    End Sub
    ''' <summary>
    ''' Asks SQL Server for getdate(), so the value comes from the database server's clock, not the
    ''' local one. If the query returns no row, the function returns the default Date.
    ''' </summary>
    Public Function GetTime() As Date
        Dim tab As New DataTable
        tab = GetDataTable("select   getdate() as time")
        If tab.Rows.Count > 0 Then
            GetTime = tab.Rows(0).Item(0)
        Else
        End If
    End Function
    ''' <summary>
    ''' Resolves the local machine's host name and returns the first address in its list as text.
    ''' Any exception, such as an empty address list, leaves the result as "".
    ''' </summary>
    Public Function GetIP() As String '得到服务器的IP20080910
        Dim ip As String = ""
        Try
            Dim myip As IPHostEntry = Dns.GetHostByName(Dns.GetHostName) 'Net.Dns
            Dim myipdz() As IPAddress = myip.AddressList()
            ip = myipdz(0).ToString
        Catch ex As Exception

        End Try
        GetIP = ip
    End Function
    ''' <summary>
    ''' Returns "" instead of throwing when the host name cannot be read.
    ''' </summary>
    Public Function GetIPName() As String
        Try
            Return Dns.GetHostName
        Catch ex As Exception
            Return ""
        End Try

    End Function
    '-----------------------------------------------------------------
    Public Sub SaveEditItem(ByVal Lei As String, ByVal Name As String, ByVal Lie As String, ByVal zhi As String)
        ' Writes several numbered fields of the edit row keyed by Lei and Name in one update, and
        ' does nothing when either key is empty. Lie and zhi are parallel lists: the i-th number
        ' in Lie names a field and the i-th item of zhi is its value. Field n lives at column
        ' index n + 1, because columns 0 and 1 hold Lei and Name on a new row. For example, Lie
        ' "1,3" with zhi "x,y" writes "x" to column 2 and "y" to column 4.
        If Lei <> "" And Name <> "" Then
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            Dim ada As New SqlDataAdapter(NewCommand("select * from edit where lei=@p0 and name=@p1 order by id", Lei, Name))
            Dim dset As New DataSet
            ' The SqlCommandBuilder derives the INSERT and UPDATE commands that ada.Update needs
            ' from the SELECT. To build the UPDATE, the selected rows must include a primary key
            ' or unique column.
            Dim cb As New SqlCommandBuilder(ada)
            ada.Fill(dset, "edit")
            ' When several rows share Lei and Name, only the first one in id order is changed.
            If dset.Tables("edit").Rows.Count > 0 Then
                Dim z1, i, j As Integer
                z1 = ts.ZuShu(Lie)
                For i = 1 To z1
                    j = Int(ts.QuShu(Lie, i)) + 1
                    dset.Tables("edit").Rows(0).Item(j) = ts.QuShu(zhi, i)
                Next
                ada.Update(dset, "edit")
            Else
                ' No row exists yet, so a new one is built with the two keys and the same
                ' field-to-index mapping, then inserted by Update.
                Dim z1, i, j As Integer, dr As DataRow
                z1 = ts.ZuShu(Lie)
                dr = dset.Tables("edit").NewRow
                dr(0) = Lei
                dr(1) = Name
                For i = 1 To z1
                    j = Int(ts.QuShu(Lie, i)) + 1
                    dr(j) = ts.QuShu(zhi, i)
                Next
                dset.Tables("edit").Rows.Add(dr)
                ada.Update(dset, "edit")
            End If
            Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns True when, for every column named in lie, row j of dat1 has the same text as row j
    ''' of dat2. The comparison is by position, so the same rows in a different order count as
    ''' different. Both tables Nothing, both empty, or an empty column list all give True. One table
    ''' Nothing or different row counts give False. Values are compared through ToString, so DBNull
    ''' equals "".
    ''' </summary>
    Public Function diubi对比tab(ByVal dat1 As DataTable, ByVal dat2 As DataTable, ByVal lie As String) As Boolean
        If dat1 Is Nothing And dat2 Is Nothing Then Return True
        If dat1 Is Nothing Then Return False
        If dat2 Is Nothing Then Return False
        If dat1.Rows.Count <> dat2.Rows.Count Then Return False
        If dat1.Rows.Count = 0 Then Return True
        Dim zs, i, j As Integer
        zs = ts.ZuShu(lie)
        If zs = 0 Then Return True
        Dim ss As String
        For i = 1 To zs
            ss = ts.QuShu(lie, i)
            For j = 0 To dat1.Rows.Count - 1
                If dat1.Rows(j).Item(ss).ToString <> dat2.Rows(j).Item(ss).ToString Then Return False
            Next
        Next
        diubi对比tab = True
    End Function
    ''' <summary>
    ''' Finds the first row whose FindCOl text equals FindText ignoring case, sets its EditCOl to
    ''' NewText and returns True. An empty NewText stores DBNull. Only that first match is edited.
    ''' No match, an empty table or Nothing leave the Boolean result at its default, False.
    ''' </summary>
    Public Function SetFindColEditCol(ByRef tab As DataTable, ByVal FindCOl As String, ByVal FindText As String, ByVal EditCOl As String, ByVal NewText As String) As Boolean
        If tab Is Nothing Then Return False
        If tab.Rows.Count = 0 Then Return False
        Dim i As Integer
        For i = 0 To tab.Rows.Count - 1
            If tab.Rows(i).Item(FindCOl).ToString.ToLower = FindText.ToLower Then
                If NewText = "" Then
                    tab.Rows(i).Item(EditCOl) = DBNull.Value
                Else
                    tab.Rows(i).Item(EditCOl) = NewText
                End If
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Appends one row to ztab主表 for each row of fb取数表, copying the i-th column of get得到的列 into the
    ''' i-th column of z写入的列. For example, get "code,amt" and put "bh,je" copy code into bh and amt
    ''' into je. Columns of the new rows that are not in the list stay null. Nothing is added when
    ''' the source table has no rows.
    ''' </summary>
    Public Sub zhuijia追加行(ByVal ztab主表 As DataTable, ByVal z写入的列 As String, _
           ByVal fb取数表 As DataTable, ByVal get得到的列 As String)
        If fb取数表.Rows.Count > 0 Then
            Dim zs, i, j As Integer
            zs = ts.ZuShu(get得到的列)
            Dim sGet() As String, SPut() As String
            ' The arrays are sized zs and used from index 1 to zs, matching the 1-based ts.QuShu
            ' positions; index 0 stays empty.
            ReDim sGet(zs), SPut(zs)
            For i = 1 To zs
                sGet(i) = ts.QuShu(get得到的列, i)
                SPut(i) = ts.QuShu(z写入的列, i)
            Next
            Dim dr As DataRow
            For j = 0 To fb取数表.Rows.Count - 1
                dr = ztab主表.NewRow
                For i = 1 To zs
                    dr(SPut(i)) = fb取数表.Rows(j).Item(sGet(i))
                Next
                ztab主表.Rows.Add(dr)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns copies of the matching rows in a new table with tab's schema. A row matches when any
    ''' column in lie contains findzhi as a substring, ignoring case. With top above zero, the scan
    ''' stops after top matches. A Nothing tab returns Nothing, and an empty table or empty findzhi
    ''' returns an empty clone.
    ''' </summary>
    Public Function fintWhereTab返回条件表(ByVal tab As DataTable, ByVal lie As String, _
    ByVal findzhi As String, Optional ByVal top As Integer = 0) As DataTable
        If tab Is Nothing Then Exit Function
        Dim nEwtab As New DataTable
        nEwtab = tab.Clone
        If tab.Rows.Count > 0 And findzhi <> "" Then
            Dim zs, i, j, K, jishu As Integer
            zs = ts.ZuShu(lie)
            Dim ss(zs + 1) As String
            For i = 1 To zs
                ss(i) = ts.QuShu(lie, i)
            Next
            Dim dr As DataRow
            For j = 0 To tab.Rows.Count - 1
                For K = 1 To zs
                    If InStr(tab.Rows(j).Item(ss(K)).ToString.ToLower, findzhi.ToLower) > 0 Then
                        jishu = jishu + 1
                        dr = nEwtab.NewRow
                        For i = 0 To tab.Columns.Count - 1
                            dr(i) = tab.Rows(j).Item(i)
                        Next
                        nEwtab.Rows.Add(dr)
                        ' Leaving the column loop here keeps a row that matches in several columns
                        ' from being copied twice.
                        Exit For
                    End If
                Next
                ' For example, top 2 ends the scan right after the second copied row, so later
                ' rows are never examined.
                If top > 0 Then If jishu = top Then Exit For
            Next
        End If
        Return nEwtab
    End Function
    ''' <summary>
    ''' Write-only indexed property. Assigning a new name renames every column of tab whose name
    ''' equals name ignoring case; assigning "" leaves the table unchanged. Usage:
    ''' obj.EdittabColName一列名修改(t, "old") = "new".
    ''' </summary>
    Public WriteOnly Property EdittabColName一列名修改(ByVal tab As DataTable, ByVal name As String) As String
        Set(ByVal value As String)
            If value <> "" Then
                Dim i As Integer
                For i = 0 To tab.Columns.Count - 1
                    If tab.Columns(i).ColumnName.ToLower = name.ToLower Then
                        tab.Columns(i).ColumnName = value
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a balance table. KeMutab holds the account rows, and qc, zj and js are three tables
    ''' whose numeric columns are summed per join code and then left-joined onto the account rows in
    ''' that order. For each name in yue余额名称 it adds a Double column equal to the i-th qc number
    ''' plus the i-th zj number minus the i-th js number, so these lists must line up by position.
    ''' With DelWuZhi无值清, rows whose joined amounts and balances are all zero are removed.
    ''' </summary>
    Public Function Get余额表(ByVal KeMutab As LianJieBiao联接表结构, ByVal qc As LianJieBiao联接表结构, _
    ByVal zj As LianJieBiao联接表结构, ByVal js As LianJieBiao联接表结构, ByVal yue余额名称 As String, _
    Optional ByVal DelWuZhi无值清 As Boolean = False) As DataTable
        Dim nEwtab As New DataTable
        ' The join takes a single matching row per key. Grouping first turns several rows with the
        ' same code into one summed row, so the join sees the full total.
        qc.tab = HB分组合并(qc.tab, qc.LianJieCol联接列, qc.SelectCol返回数值列)
        zj.tab = HB分组合并(zj.tab, zj.LianJieCol联接列, zj.SelectCol返回数值列)
        js.tab = HB分组合并(js.tab, js.LianJieCol联接列, js.SelectCol返回数值列)
        ' First join: account rows left-joined to the grouped qc table. The result keeps the
        ' account rows' order.
        nEwtab = LJ_OUTERJoin联接(KeMutab, qc, 连接方式.左联接)
        Dim lianjieKBQC As New LianJieBiao联接表结构
        lianjieKBQC.tab = nEwtab
        lianjieKBQC.LianJieCol联接列 = KeMutab.LianJieCol联接列
        Dim Retext(4), ReNumber(4) As String
        Dim KeMuText, KeMuTextQC, QcText, TextAll As String
        Dim Number, NumberQC As String
        ' After a join, columns carry their output names. GetBinName maps each source list to its
        ' alias list, and these output names are what the next join must read from the joined
        ' table.
        KeMuText = GetBinName(KeMutab.SelectAsCol返回列别名, KeMutab.SelectCol返回文本列, True)
        KeMuTextQC = GetBinName(qc.SelectAsCol返回列别名, qc.SelectCol返回文本列, True)
        TextAll = ""
        If KeMuText <> "" Then TextAll = KeMuText
        If KeMuTextQC <> "" Then
            If TextAll <> "" Then TextAll = TextAll & "," & KeMuTextQC Else TextAll = KeMuTextQC
        End If
        lianjieKBQC.SelectCol返回文本列 = TextAll
        ' Retext(1) and Retext(2) accumulate every text and numeric output name across the joins.
        ' ReNumber(1) to ReNumber(3) keep only the qc, zj and js numeric names that feed the
        ' balance formula.
        Retext(1) = TextAll
        TextAll = ""

        Number = GetBinName(KeMutab.SelectAsCol返回列别名, KeMutab.SelectCol返回数值列, False)
        NumberQC = GetBinName(qc.SelectAsCol返回列别名, qc.SelectCol返回数值列, False)
        ReNumber(1) = NumberQC
        If Number <> "" Then TextAll = Number
        If NumberQC <> "" Then
            If TextAll <> "" Then TextAll = TextAll & "," & NumberQC Else TextAll = NumberQC
        End If
        lianjieKBQC.SelectCol返回数值列 = TextAll
        Retext(2) = TextAll

        '-----------------------------------

        Dim nEWtabzj As New DataTable
        ' Second join adds the zj columns onto the account-plus-qc table, keyed by the account
        ' join column.
        nEWtabzj = LJ_OUTERJoin联接(lianjieKBQC, zj, 连接方式.左联接)

        '-----------------------------------------------------------------
        Dim lianjieqc_zj As New LianJieBiao联接表结构
        lianjieqc_zj.LianJieCol联接列 = KeMutab.LianJieCol联接列
        lianjieqc_zj.tab = nEWtabzj
        QcText = GetBinName(zj.SelectAsCol返回列别名, zj.SelectCol返回文本列, True)
        NumberQC = GetBinName(zj.SelectAsCol返回列别名, zj.SelectCol返回数值列, False)
        ReNumber(2) = NumberQC
        TextAll = ""
        TextAll = Retext(1)
        If QcText <> "" Then
            If TextAll <> "" Then TextAll = TextAll & "," & QcText Else TextAll = QcText
        End If
        lianjieqc_zj.SelectCol返回文本列 = TextAll
        Retext(1) = TextAll
        TextAll = ""

        TextAll = Retext(2)
        If NumberQC <> "" Then
            If TextAll <> "" Then TextAll = TextAll & "," & NumberQC Else TextAll = NumberQC
        End If
        lianjieqc_zj.SelectCol返回数值列 = TextAll
        Retext(2) = TextAll

        '------------------------------------------------
        Dim nEWtabjs As New DataTable
        ' Third join adds the js columns. Its result becomes the returned table once the balance
        ' columns are added.
        nEWtabjs = LJ_OUTERJoin联接(lianjieqc_zj, js, 连接方式.左联接)
        '------------

        Dim NumberJS As String
        NumberJS = GetBinName(js.SelectAsCol返回列别名, js.SelectCol返回数值列, False)
        ReNumber(3) = NumberJS '这列是重要的
        Dim yuezongshu As String
        ' The count is held in a String and converted back when used as an array bound and a loop
        ' limit, which Option Strict Off permits.
        yuezongshu = ts.ZuShu(yue余额名称)
        Dim yueText(yuezongshu), SGetQC(yuezongshu), SGetZJ(yuezongshu), SGetJS(yuezongshu) As String
        Dim i As Integer
        For i = 1 To yuezongshu
            yueText(i) = ts.QuShu(yue余额名称, i)
            SGetQC(i) = ts.QuShu(ReNumber(1), i)
            SGetZJ(i) = ts.QuShu(ReNumber(2), i)
            SGetJS(i) = ts.QuShu(ReNumber(3), i)
            ' The balance columns are added only after all joins, so they never take part in any
            ' of them.
            nEWtabjs.Columns.Add(yueText(i), Type.GetType("System.Double"))
        Next
        Dim j As Integer
        If nEWtabjs.Rows.Count > 0 Then
            For j = 0 To nEWtabjs.Rows.Count - 1
                For i = 1 To yuezongshu
                    ' Val of an empty or DBNull value is 0, so an account with no qc, zj or js row
                    ' still gets a balance. Example: qc 100, zj 30 and js 20 give 100 + 30 − 20 =
                    ' 110.
                    nEWtabjs.Rows(j).Item(yueText(i)) = Val(nEWtabjs.Rows(j).Item(SGetQC(i)).ToString) + _
                    Val(nEWtabjs.Rows(j).Item(SGetZJ(i)).ToString) - Val(nEWtabjs.Rows(j).Item(SGetJS(i)).ToString)
                Next

            Next
        End If
        ' The list passed covers the qc, zj, js and balance columns, so a row survives if any one
        ' of them is nonzero.
        If DelWuZhi无值清 = True Then DelRowTab删零行(nEWtabjs, ReNumber(1) & "," & ReNumber(2) & "," & ReNumber(3) & "," & yue余额名称)
        Return nEWtabjs
    End Function
    ''' <summary>
    ''' Renames columns in bulk: the i-th name of tablie becomes the i-th name of NewLie, matching
    ''' ignoring case. For example, tablie "a,b" with NewLie "x,y" renames a to x and b to y. Names
    ''' that match no column change nothing.
    ''' </summary>
    Public Sub EditDatatabColName列名修改(ByRef tab As DataTable, ByVal tablie As String, ByVal NewLie As String)
        Dim Zs, i, j As Integer
        Zs = ts.ZuShu(tablie)
        Dim Slie() As String
        ReDim Slie(Zs)
        For i = 1 To Zs
            Slie(i) = ts.QuShu(tablie, i)
        Next
        For j = 0 To tab.Columns.Count - 1
            For i = 1 To Zs
                If tab.Columns(j).ColumnName.ToLower = Slie(i).ToLower Then
                    tab.Columns(j).ColumnName = ts.QuShu(NewLie, i)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Returns the output names for a column list zhi. With no alias list (binname "") it returns
    ''' zhi itself. With zy左或右 True it takes the first ZuShu(zhi) aliases; with False it takes the
    ''' same count from the end of binname. Example: binname "a,b,c,d" and zhi "x,y" give "a,b" with
    ''' True and "c,d" with False. Callers pass text columns with True and numeric columns with
    ''' False, so one alias list names the text columns first and the numeric columns last.
    ''' </summary>
    Private Function GetBinName(ByVal binname As String, ByVal zhi As String, ByVal zy左或右 As Boolean) As String
        If binname = "" Then Return zhi
        If zy左或右 = True Then
            Dim zs, i As Integer
            zs = ts.ZuShu(zhi)
            Dim gettext As String = ""
            For i = 1 To zs
                If gettext <> "" Then
                    gettext = gettext & "," & ts.QuShu(binname, i)
                Else
                    gettext = ts.QuShu(binname, i)
                End If
            Next
            Return gettext
        Else
            Dim ss, i As Integer, RSt As String = ""
            ss = ts.ZuShu(zhi)
            Dim ss2, ssz As Integer
            ss2 = ts.ZuShu(binname)
            ' ssz is the first alias position to take. For 4 aliases and 2 columns it is 4 − 2 + 1
            ' = 3.
            ssz = ss2 - ss + 1
            For i = ssz To ss2
                If RSt <> "" Then
                    RSt = RSt & "," & ts.QuShu(binname, i)
                Else
                    RSt = ts.QuShu(binname, i)
                End If
            Next
            Return RSt
        End If
    End Function
    ''' <summary>
    ''' Returns True when any row's lie value equals zhi ignoring case. Otherwise it returns False,
    ''' including for an empty table, an empty lie or an empty zhi. DBNull reads as "", so it never
    ''' matches a non-empty zhi.
    ''' </summary>
    Public Function FintTable(ByVal tab As DataTable, ByVal lie As String, ByVal zhi As String) As Boolean
        If tab.Rows.Count > 0 And zhi <> "" And lie <> "" Then
            Dim i As Integer
            For i = 0 To tab.Rows.Count - 1
                If tab.Rows(i).Item(lie) Is Nothing = False Then
                    If tab.Rows(i).Item(lie).ToString.ToLower = zhi.ToLower Then
                        FintTable = True
                        Exit For
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Returns the GetCol text of the first row whose FindLie value equals Findzhi ignoring case.
    ''' It returns "" when tab is Nothing, has no rows or has no match; a matched DBNull also gives
    ''' "".
    ''' </summary>
    Public Function FindTabGetColtext(ByVal tab As DataTable, ByVal FindLie As String, _
     ByVal Findzhi As String, ByVal GetCol As String) As String
        FindTabGetColtext = ""
        If tab Is Nothing = False Then
            If tab.Rows.Count > 0 Then
                Dim i As Integer
                For i = 0 To tab.Rows.Count - 1
                    If tab.Rows(i).Item(FindLie).ToString.ToLower = Findzhi.ToLower Then
                        FindTabGetColtext = tab.Rows(i).Item(GetCol).ToString
                        Exit For
                    End If
                Next
            End If
        End If
    End Function
    ''' <summary>
    ''' Runs text as a command on Conn and returns the affected-row count. Empty text returns 0
    ''' without touching the connection.
    ''' </summary>
    Public Function SQLdel(ByVal text As String) As Integer
        If text = "" Then Exit Function
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim AdFind As New SqlDataAdapter
        AdFind.DeleteCommand = New SqlCommand(text, Conn)
        SQLdel = AdFind.DeleteCommand.ExecuteNonQuery
        Conn.Close()
    End Function
    ''' <summary>
    ''' Returns the shortest text length found in column lie, or 0 for Nothing or an empty table.
    ''' The search starts from 1000, so a table whose values are all 1000 characters or longer
    ''' reports 1000. DBNull counts as length 0.
    ''' </summary>
    Public Function GetMINLen最短长(ByVal tab As DataTable, ByVal lie As String) As Integer
        GetMINLen最短长 = 0
        If tab Is Nothing Then Exit Function
        If tab.Rows.Count > 0 Then
            Dim i, MinL As Integer
            MinL = 1000
            For i = 0 To tab.Rows.Count - 1
                If tab.Rows(i).Item(lie).ToString.Length < MinL Then _
                      MinL = tab.Rows(i).Item(lie).ToString.Length
            Next
            GetMINLen最短长 = MinL
        End If
    End Function
    ''' <summary>
    ''' Filters tab in place on value pairs across two columns. lie names the two columns, and
    ''' tiaojian and tiaojian2 hold the first and second value of each pair by position, compared
    ''' ignoring case. With tiaojian条件含删除 True, rows matching any pair are deleted; with False, only
    ''' rows matching some pair are kept. The same table object is returned, and Gengxing decides
    ''' whether AcceptChanges finalises the deletions. An empty tiaojian returns tab untouched, and
    ''' an empty table returns Nothing.
    ''' </summary>
    Public Function GetNewTabColSet两列条件筛选(ByVal tab As DataTable, ByVal lie As String, _
    ByVal tiaojian As String, ByVal tiaojian2 As String, Optional ByVal Gengxing As Boolean = True, Optional ByVal tiaojian条件含删除 As Boolean = True) As DataTable
        If tab.Rows.Count > 0 Then
            If tiaojian = "" Then
                Return tab
            End If
            Dim newtab As New DataTable

            newtab = tab.Clone
            Dim ss1, i, j, zb As Integer
            ss1 = ts.ZuShu(tiaojian)
            Dim T1(ss1), t2(ss1) As String
            Dim lz(2) As String
            ' Only the first two names in lie are read; any further names are ignored.
            lz(1) = ts.QuShu(lie, 1)
            lz(2) = ts.QuShu(lie, 2)

            For j = 1 To ss1
                T1(j) = ts.QuShu(tiaojian, j).ToLower
                t2(j) = ts.QuShu(tiaojian2, j).ToLower
            Next
            For zb = 0 To tab.Rows.Count - 1

                If tiaojian条件含删除 = True Then
                    For i = 1 To ss1
                        ' Example: lie "kind,dept", tiaojian "a,b" and tiaojian2 "1,2". A row
                        ' matches when (kind, dept) is (a,1) or (b,2), but not when it is (a,2).
                        If tab.Rows(zb).Item(lz(1)).ToString.ToLower = T1(i) And tab.Rows(zb).Item(lz(2)).ToString.ToLower = t2(i) Then
                            tab.Rows(zb).Delete()
                            Exit For
                        End If
                    Next

                Else
                    Dim bl2 As Boolean
                    bl2 = False
                    For i = 1 To ss1
                        If tab.Rows(zb).Item(lz(1)).ToString.ToLower = T1(i) And tab.Rows(zb).Item(lz(2)).ToString.ToLower = t2(i) Then
                            bl2 = True
                            Exit For
                        End If
                    Next
                    If bl2 = False Then tab.Rows(zb).Delete()

                End If
            Next
            If Gengxing = True Then tab.AcceptChanges()
            Return tab
        End If
    End Function

    ''' <summary>
    ''' Filters btab in place on the number in column lie after removing "%" signs, so "15%"
    ''' compares as 15. Val turns empty or non-numeric text into 0. The conditions keep these rows:
    ''' 大于等于 keeps values ≥ zhi, 等于 equal values, 小于等于 values ≤ zhi, 不等于 unequal values, 趋于±间 values
    ''' within ±zhi, and 趋于±之外 values beyond ±zhi. An unknown condition deletes nothing. Nothing or
    ''' an empty table returns Nothing; otherwise AcceptChanges runs and the same table is returned.
    ''' </summary>
    Public Function ShaiXuan数值筛选_大于_趋于_等于(ByVal btab As DataTable, ByVal tj条件 As String, _
    ByVal zhi As Double, ByVal lie As String) As DataTable
        If btab Is Nothing Then Exit Function
        If btab.Rows.Count = 0 Then Exit Function
        Dim x, i, j, K, ss2 As Integer
        Dim vxa As Double, vxaxx As Double

        Select Case tj条件

            Case "大于等于"
                ' Each case uses a Do While loop that advances only when a row is kept. This way,
                ' a Delete that takes the row out of Rows does not make the loop skip the row that
                ' moves into its place.
                Do While x < btab.Rows.Count
                    If Val(ts.Del删除指定的字符(btab.Rows(x).Item(lie).ToString, "%")) < zhi Then
                        btab.Rows(x).Delete()
                    Else
                        x += 1
                    End If
                Loop
            Case "等于"

                Do While i < btab.Rows.Count
                    If Val(ts.Del删除指定的字符(btab.Rows(i).Item(lie).ToString, "%")) <> zhi Then
                        btab.Rows(i).Delete()
                    Else
                        i += 1
                    End If
                Loop
            Case "小于等于"

                Do While j < btab.Rows.Count
                    If Val(ts.Del删除指定的字符(btab.Rows(j).Item(lie).ToString, "%")) > zhi Then
                        btab.Rows(j).Delete()
                    Else
                        j += 1
                    End If
                Loop
            Case "不等于"

                Do While K < btab.Rows.Count
                    If Val(ts.Del删除指定的字符(btab.Rows(K).Item(lie).ToString, "%")) = zhi Then
                        btab.Rows(K).Delete()
                    Else
                        K += 1
                    End If
                Loop
            Case "趋于±间"
                ' The band is symmetric, so a negative zhi is replaced by its absolute value. For
                ' example, zhi −5 keeps values from −5 to 5, and a value of "−7%" is deleted.
                If zhi < 0 Then zhi = -zhi
                Do While ss2 < btab.Rows.Count
                    vxa = Val(ts.Del删除指定的字符(btab.Rows(ss2).Item(lie).ToString, "%")) : If vxa < 0 Then vxa = -vxa
                    If vxa > zhi Then
                        btab.Rows(ss2).Delete()
                    Else
                        ss2 += 1
                    End If
                Loop
            Case "趋于±之外"
                If zhi < 0 Then zhi = -zhi
                ' This case reuses the counter K from the 不等于 case; it still starts at 0 because
                ' only one case runs per call.
                Do While K < btab.Rows.Count
                    vxaxx = Val(ts.Del删除指定的字符(btab.Rows(K).Item(lie).ToString, "%")) : If vxaxx < 0 Then vxaxx = -vxaxx
                    If vxaxx <= zhi Then
                        btab.Rows(K).Delete()
                    Else
                        K += 1
                    End If
                Loop
        End Select
        btab.AcceptChanges()
        Return btab
    End Function


    ''' <summary>
    ''' Single-column version of GetNewTabColSet两列条件筛选: tiaojian lists values compared with column
    ''' lie, ignoring case. With tiaojian条件含删除 True, matching rows are deleted; with False, only
    ''' matching rows are kept. Example: tiaojian "a,b" in keep mode leaves only rows whose lie is a
    ''' or b. The same table is returned, and Gengxing applies AcceptChanges. An empty table returns
    ''' Nothing, and an empty tiaojian returns tab untouched.
    ''' </summary>
    Public Function GetNewtabColSelect列条件筛选(ByVal tab As DataTable, ByVal lie As String, _
    ByVal tiaojian As String, Optional ByVal Gengxing As Boolean = True, Optional ByVal tiaojian条件含删除 As Boolean = True) As DataTable
        If tab.Rows.Count > 0 Then
            If tiaojian = "" Then
                Return tab
            End If
            Dim newtab As New DataTable

            newtab = tab.Clone
            Dim ss1, i, j, zb As Integer
            ss1 = ts.ZuShu(tiaojian)
            Dim T1(ss1) As String
            For j = 1 To ss1
                T1(j) = ts.QuShu(tiaojian, j).ToLower
            Next
            For zb = 0 To tab.Rows.Count - 1

                If tiaojian条件含删除 = True Then
                    For i = 1 To ss1
                        If tab.Rows(zb).Item(lie).ToString.ToLower = T1(i) Then
                            tab.Rows(zb).Delete()
                            Exit For
                        End If
                    Next

                Else
                    Dim bl2 As Boolean
                    bl2 = False
                    For i = 1 To ss1
                        If tab.Rows(zb).Item(lie).ToString.ToLower = T1(i) Then
                            bl2 = True
                            Exit For
                        End If
                    Next
                    If bl2 = False Then tab.Rows(zb).Delete()

                End If
            Next
            If Gengxing = True Then tab.AcceptChanges()
            Return tab
        End If
    End Function
    ''' <summary>
    ''' Sums Val of column lie over the rows. When TiaoJianLie and a TiChuXian value list are given,
    ''' TiCu为合计 False excludes rows whose TiaoJianLie text equals a listed value, while True sums
    ''' only those rows. For example, values "x,y" with True add only rows where that column is x or
    ''' y. Matching is exact and case-sensitive. Nothing or an empty table gives 0.
    ''' </summary>
    Public Function HeJi合计tab(ByVal tab As DataTable, ByVal lie As String, _
    Optional ByVal TiaoJianLie As String = "", Optional ByVal TiChuXian As String = "", _
    Optional ByVal TiCu为合计 As Boolean = False) As Double
        HeJi合计tab = 0
        If tab Is Nothing = False Then
            If tab.Rows.Count > 0 Then
                Dim HJ As Double
                HJ = 0
                ' TiChuXian may list at most ten values, since they are stored at indexes 1 to 10.
                Dim Tcuzhi(10) As String
                Dim i, ss As Integer
                If TiaoJianLie <> "" Then
                    ' ss stays 0 when TiaoJianLie is empty, so the value list is ignored when
                    ' there is no column to test.
                    ss = ts.ZuShu(TiChuXian)
                    If ss > 0 Then
                        For i = 1 To ss
                            Tcuzhi(i) = ts.QuShu(TiChuXian, i)
                        Next
                    End If
                End If
                ' Summing only the listed rows when no list was given yields 0 at once.
                If TiCu为合计 = True Then
                    If ss = 0 Then
                        HeJi合计tab = 0
                        Exit Function
                    End If
                End If
                Dim j As Integer
                For j = 0 To tab.Rows.Count - 1
                    If TiCu为合计 = True Then
                        Dim bl As Boolean
                        bl = False
                        For i = 1 To ss
                            If tab.Rows(j).Item(TiaoJianLie).ToString = Tcuzhi(i) Then
                                bl = True
                                Exit For
                            End If
                        Next
                        If bl = True Then HJ = HJ + Val(tab.Rows(j).Item(lie).ToString)
                    Else
                        ' With no list in exclude mode, every row is summed.
                        If ss = 0 Then
                            HJ = HJ + Val(tab.Rows(j).Item(lie).ToString)
                        Else
                            Dim bl As Boolean
                            bl = False
                            For i = 1 To ss
                                If tab.Rows(j).Item(TiaoJianLie).ToString = Tcuzhi(i) Then
                                    bl = True
                                    Exit For
                                End If
                            Next
                            If bl = False Then HJ = HJ + Val(tab.Rows(j).Item(lie).ToString)

                        End If
                    End If
                Next
                HeJi合计tab = HJ
            Else
                HeJi合计tab = 0
            End If
        Else
            HeJi合计tab = 0
        End If
    End Function
    Public Sub DeleteEdit(ByVal lei As String, ByVal name As String)
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim ADfind As New SqlDataAdapter
        ADfind.DeleteCommand = NewCommand("delete from edit where lei=@p0 and name=@p1", lei, name)
        ADfind.DeleteCommand.ExecuteNonQuery()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Deletes the ztedit rows for account set zt, category lei and name, and returns the
    ''' affected-row count. With nian empty, the year is left out of the filter, so matching rows of
    ''' all years are deleted.
    ''' </summary>
    Public Function DeleteZhangTaoEdit(ByVal zt As String, ByVal nian As String, ByVal lei As String, ByVal name As String) As Integer
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adzt As New SqlDataAdapter
        If nian <> "" Then
            adzt.DeleteCommand = NewCommand("delete from ztedit where zhangtao=@p0 and nian=@p1 and  lei=@p2 and name=@p3", zt, nian, lei, name)
        Else
            adzt.DeleteCommand = NewCommand("delete from ztedit where zhangtao=@p0 and  lei=@p1 and name=@p2", zt, lei, name)
        End If
        DeleteZhangTaoEdit = adzt.DeleteCommand.ExecuteNonQuery
        Conn.Close()
    End Function
    ''' <summary>
    ''' Runs text as a command and returns the affected-row count formatted by Str, which puts a
    ''' leading space before non-negative numbers (for example " 3"). On any error it returns "出错("
    ''' + error number + ")：" + description instead of throwing. Empty text returns Nothing.
    ''' </summary>
    Public Function UpDatadata(ByVal text As String) As String
        On Error GoTo ErrorHandler
        If text = "" Then Exit Function
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim ADfind As New SqlDataAdapter
        ADfind.UpdateCommand = New SqlCommand(text, Conn)
        UpDatadata = Str(ADfind.UpdateCommand.ExecuteNonQuery)
        Conn.Close()
        Exit Function
ErrorHandler:
        UpDatadata = "出错(" & Err.Number & ")：" & Err.Description
    End Function
    ''' <summary>
    ''' Writes one field of the edit row keyed by Lei and Name, inserting the row when it is absent;
    ''' empty keys do nothing. A Lie with a positive value is a field number at column index number
    ''' + 1, so Lie "2" writes column 3. Any other Lie, including "0", is used as a column name.
    ''' Nothing or "" stores DBNull. When several rows match, only the first in id order is updated.
    ''' </summary>
    Public Sub W(ByVal Lei As String, ByVal Name As String, ByVal Lie As String, ByVal zhi As String)
        If Lei <> "" And Name <> "" Then '20080731加入:需求lei name 有指定，
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            Dim ada As New SqlDataAdapter(NewCommand("select * from edit where lei=@p0 and name=@p1 order by id", Lei, Name))
            Dim dset As New DataSet
            Dim cb As New SqlCommandBuilder(ada)
            ada.Fill(dset, "edit")
            If dset.Tables("edit").Rows.Count > 0 Then
                Dim i As Integer
                If Val(Lie) > 0 Then
                    i = Int(Val(Lie)) + 1
                    If zhi Is Nothing Then
                        dset.Tables("edit").Rows(0).Item(i) = DBNull.Value
                    Else
                        If zhi = "" Then
                            dset.Tables("edit").Rows(0).Item(i) = DBNull.Value
                        Else
                            dset.Tables("edit").Rows(0).Item(i) = zhi
                        End If
                    End If
                Else
                    If zhi Is Nothing Then
                        dset.Tables("edit").Rows(0).Item(Lie) = DBNull.Value
                    Else
                        If zhi = "" Then
                            dset.Tables("edit").Rows(0).Item(Lie) = DBNull.Value
                        Else
                            dset.Tables("edit").Rows(0).Item(Lie) = zhi
                        End If
                    End If
                End If
                ada.Update(dset, "edit")
            Else
                Dim i As Integer
                Dim dr As DataRow
                dr = dset.Tables("edit").NewRow
                dr(0) = Lei
                dr(1) = Name
                If Val(Lie) > 0 Then
                    i = Int(Val(Lie)) + 1
                    If zhi Is Nothing Then
                        dr(i) = DBNull.Value
                    Else
                        If zhi = "" Then
                            dr(i) = DBNull.Value
                        Else
                            dr(i) = zhi
                        End If
                    End If
                Else
                    If zhi Is Nothing Then
                        dr(Lie) = DBNull.Value
                    Else
                        If zhi = "" Then
                            dr(Lie) = DBNull.Value
                        Else
                            dr(Lie) = zhi
                        End If
                    End If
                End If
                dset.Tables("edit").Rows.Add(dr)
                ada.Update(dset, "edit")
            End If
            Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs the query text, fills all its rows into table "b" and returns how many there were.
    ''' </summary>
    Public Function findTorowsCount(ByVal text As String) As Integer
        '获知value的行数，
        Dim dset As New DataSet
        GetDataSet(dset, text, "b")
        findTorowsCount = dset.Tables("b").Rows.Count
    End Function

    ''' <summary>
    ''' Writes one field of the ztedit row for account set zt, year nian, Lei and Name, inserting
    ''' the row when it is absent. It proceeds only if the edit table has a 帐套管理 row named zt;
    ''' otherwise it shows a message and writes nothing. A numeric Lie, including one starting with
    ''' "0", addresses column index number + 3, so "2" writes column 5; any other Lie is a column
    ''' name. Empty nian picks the first matching row of any year.
    ''' </summary>
    Public Sub W(ByVal zt As String, ByVal nian As String, ByVal Lei As String, ByVal Name As String, ByVal Lie As String, ByVal zhi As String)
        If Lei <> "" And Name <> "" Then
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            Dim ada As New SqlDataAdapter
            If nian <> "" Then
                ada.SelectCommand = NewCommand("select top 1 * from ztedit where Zhangtao=@p0 and  nian=@p1 and lei=@p2 and name=@p3 order by id", zt, nian, Lei, Name)
            Else
                ada.SelectCommand = NewCommand("select top 1 * from ztedit where Zhangtao=@p0 and  lei=@p1 and name=@p2 order by id", zt, Lei, Name)
            End If
            Dim dset As New DataSet
            Dim cb As New SqlCommandBuilder(ada)
            ada.Fill(dset, "edit")

            Dim ada2 As New SqlDataAdapter(NewCommand("select * from edit where lei='帐套管理' and name=@p0", zt))
            Dim cb2 As New SqlCommandBuilder(ada)
            Dim dst As New DataSet

            ada2.Fill(dst, "zt")
            ' The account-set check comes after the ztedit query, so both reads happen even when
            ' the set is missing.
            If dst.Tables("zt").Rows.Count > 0 Then '否则直接退出不处理

                If dset.Tables("edit").Rows.Count > 0 Then

                    ' Left(Lie, 1) = "0" lets "0" count as a field number, which maps to index 3.
                    If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                        Dim i As Integer
                        i = Int(Val(Lie)) + 3
                        If zhi = "" Then
                            dset.Tables("edit").Rows(0).Item(i) = DBNull.Value
                        Else
                            dset.Tables("edit").Rows(0).Item(i) = zhi
                        End If
                    Else
                        If zhi = "" Then
                            dset.Tables("edit").Rows(0).Item(Lie) = DBNull.Value
                        Else
                            dset.Tables("edit").Rows(0).Item(Lie) = zhi
                        End If

                    End If
                    ada.Update(dset, "edit")
                Else
                    Dim i As Integer, dr As DataRow
                    dr = dset.Tables("edit").NewRow

                    ' New ztedit row layout used here: index 0 is the account set, 2 the year, 3
                    ' Lei and 4 Name; index 1 is not set.
                    dr(0) = zt
                    dr(2) = nian
                    dr(3) = Lei
                    dr(4) = Name

                    If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                        i = Int(Val(Lie)) + 3
                        If zhi Is Nothing = False Then
                            If zhi <> "" Then
                                dr(i) = zhi
                            Else
                                dr(i) = DBNull.Value
                            End If
                        Else
                            dr(i) = DBNull.Value
                        End If
                    Else
                        If zhi Is Nothing = False Then
                            If zhi <> "" Then
                                dr(Lie) = zhi
                            Else
                                dr(Lie) = DBNull.Value
                            End If
                        Else
                            dr(Lie) = DBNull.Value
                        End If
                    End If
                    dset.Tables("edit").Rows.Add(dr)
                    ada.Update(dset, "edit")
                End If
            Else
                MsgBox("指定的帐套不存在,请先增加")
            End If
            Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the first ztedit row for zt, lei and name across all years. It returns Nothing when
    ''' zt is empty or nothing matches.
    ''' </summary>
    Public Function rRowzt(ByVal zt As String, ByVal lei As String, ByVal name As String) As DataRow
        If zt <> "" Then
            Dim tab As New DataTable
            tab = GetDataTableWith("select * from ztedit where zhangtao=@p0 and lei=@p1 and name=@p2", zt, lei, name)
            If tab.Rows.Count > 0 Then
                Return tab.Rows(0)
            Else
            End If
        Else
        End If


    End Function
    ''' <summary>
    ''' Reads one field from the first edit row, in id order, for Lei and Name. It returns "" when
    ''' either key is empty, no row exists or the value is DBNull. A numeric Lie, or one starting
    ''' with "0", is a field number at column index number + 1, so "0" reads column 1; any other
    ''' text is a column name.
    ''' </summary>
    Public Function R(ByVal Lei As String, ByVal Name As String, ByVal Lie As String) As String
        R = ""
        If Lei <> "" And Name <> "" Then
            Dim dset As New DataSet
            ' Both branches run the same query; only the column lookup after the query differs.
            If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                GetDataSetWith(dset, "edit", "select * from edit where lei=@p0 and name=@p1 order by id", Lei, Name)
            Else
                GetDataSetWith(dset, "edit", "select * from edit where lei=@p0 and name=@p1 order by id", Lei, Name)
            End If
            If dset.Tables("edit").Rows.Count > 0 Then
                If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                    Dim i As Integer
                    i = Int(Val(Lie)) + 1
                    R = dset.Tables("edit").Rows(0).Item(i).ToString
                Else
                    R = dset.Tables("edit").Rows(0).Item(Lie).ToString
                End If
            Else
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' ztedit version of R: reads one field for account set zt, optional year nian, Lei and Name. A
    ''' numeric Lie, or one starting with "0", maps to column index number + 3, so "2" reads column
    ''' 5. An empty zt only raises a message box; the query still runs with "". Returns "" when the
    ''' keys are empty, no row matches or the value is DBNull.
    ''' </summary>
    Public Function R(ByVal zt As String, ByVal nian As String, ByVal Lei As String, ByVal Name As String, ByVal Lie As String) As String
        R = ""
        If Lei <> "" And Name <> "" Then
            If zt = "" Then MsgBox("没的指定帐套，在 gl.R中。")
            Dim dset As New DataSet
            If nian <> "" Then
                If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                    GetDataSetWith(dset, "edit", "select * from ztedit where Zhangtao=@p0 and nian=@p1 and lei=@p2 and name=@p3 order by id", zt, nian, Lei, Name)
                Else
                    GetDataSetWith(dset, "edit", "select * from ztedit where Zhangtao=@p0 and nian=@p1 and lei=@p2 and name=@p3 order by id", zt, nian, Lei, Name)
                End If
            Else
                If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                    GetDataSetWith(dset, "edit", "select * from ztedit where Zhangtao=@p0 and lei=@p1 and name=@p2 order by id", zt, Lei, Name)
                Else
                    GetDataSetWith(dset, "edit", "select * from ztedit where Zhangtao=@p0 and lei=@p1 and name=@p2 order by id", zt, Lei, Name)
                End If
            End If

            If dset.Tables("edit").Rows.Count > 0 Then
                If Val(Lie) > 0 Or Left(Lie, 1) = "0" Then
                    Dim i As Integer
                    i = Int(Val(Lie)) + 3
                    R = dset.Tables("edit").Rows(0).Item(i).ToString
                Else
                    R = dset.Tables("edit").Rows(0).Item(Lie).ToString
                End If
            Else
                R = ""
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' Fills the SQL text's result into Dset under tabname, opening Conn when it is closed and
    ''' closing it afterwards. If tabname already exists in Dset, Fill appends the rows to it.
    ''' </summary>
    Public Sub GetDataSet(ByRef Dset As DataSet, ByVal sqls As String, ByVal tabname As String)
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adat As New SqlDataAdapter(sqls, Conn)
        adat.Fill(Dset, tabname)
        Conn.Close()
    End Sub
    Public Function NewCommand(ByVal sqls As String, ByVal ParamArray values() As String) As SqlCommand
        Dim cmd As New SqlCommand(sqls, Conn)
        Dim i As Integer
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), ""))
        Next
        Return cmd
    End Function
    ''' <summary>
    ''' Quotes each dot-separated part of a table or column name with
    ''' SqlCommandBuilder.QuoteIdentifier, so "dbo.edit" becomes "[dbo].[edit]". It is used where
    ''' names, not values, are placed into SQL text.
    ''' </summary>
    Private Function QuoteName(ByVal name As String) As String
        Dim cb As New SqlCommandBuilder
        Dim parts() As String = name.Split("."c)
        Dim i As Integer
        For i = 0 To parts.Length - 1
            parts(i) = cb.QuoteIdentifier(Trim(parts(i)))
        Next
        Return String.Join(".", parts)
    End Function
    Private Sub GetDataSetWith(ByRef Dset As DataSet, ByVal tabname As String, ByVal sqls As String, ByVal ParamArray values() As String)
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adat As New SqlDataAdapter(NewCommand(sqls, values))
        adat.Fill(Dset, tabname)
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Parameterized query into a new DataTable, opening Conn first when it is closed.
    ''' </summary>
    Private Function GetDataTableWith(ByVal sqls As String, ByVal ParamArray values() As String) As DataTable
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adat As New SqlDataAdapter(NewCommand(sqls, values))
        Dim tab As New DataTable
        adat.Fill(tab)
        Return tab
    End Function
    ''' <summary>
    ''' Returns the items of list zhifu that do not appear in column tablie of tab, joined by ",".
    ''' For example, zhifu "a,b,c" against a column holding b gives "a,c". Items are matched
    ''' ignoring case through the left join. Nothing or an empty tab returns zhifu unchanged, and
    ''' empty items of zhifu are dropped.
    ''' </summary>
    Public Function getz字符串不在tab列中的值(ByVal zhifu As String, ByVal tab As DataTable, ByVal tablie As String) As String
        getz字符串不在tab列中的值 = ""
        If tab Is Nothing Then getz字符串不在tab列中的值 = zhifu : Exit Function
        If tab.Rows.Count = 0 Then getz字符串不在tab列中的值 = zhifu : Exit Function
        Dim tabft, tabz As New DataTable
        tabft = SetTextToDataTab字符串变表(zhifu, "text")
        If tabft.Rows.Count = 0 Then Return ""
        ' The join adds column x追加 holding tab's tablie value for each item, left empty when the
        ' item has no match. The rows stay in zhifu's order.
        tabz = zuo左连接追加列(tabft, "text", tab, tablie, tablie, "x追加")
        Dim i As Integer
        For i = 0 To tabz.Rows.Count - 1
            If tabz.Rows(i).Item("x追加").ToString = "" Then
                If getz字符串不在tab列中的值 = "" Then
                    getz字符串不在tab列中的值 = tabz.Rows(i).Item("text").ToString
                Else
                    getz字符串不在tab列中的值 = getz字符串不在tab列中的值 & "," & tabz.Rows(i).Item("text").ToString
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Splits zhifu at each "," into a one-column String table named LieName. Empty pieces are
    ''' skipped unless null增加空白行 is True, in which case they become rows with a null value. Example:
    ''' "a,,b" gives rows a and b, or a, null and b with the flag set. A trailing comma adds no
    ''' final row, and "" returns the empty table.
    ''' </summary>
    Public Function SetTextToDataTab字符串变表(ByVal zhifu As String, ByVal LieName As String, Optional ByVal null增加空白行 As Boolean = False) As DataTable
        Dim newtab As New DataTable
        newtab = GetNewDateTableStrOrDouble新表(LieName, "")
        If zhifu = "" Then Return newtab
        Dim los, oldlos, i As Integer
        Dim dr, dr2 As DataRow
        los = zhifu.Length
        oldlos = 1
        For i = 1 To los
            If Mid(zhifu, i, 1) = "," Then
                Dim zhi As String
                ' The piece runs from oldlos to the character before the comma. For "ab,c" at i =
                ' 3 it is Mid(zhifu, 1, 2) = "ab".
                zhi = Mid(zhifu, oldlos, i - 1 - oldlos + 1)
                If null增加空白行 = True Then
                    dr = newtab.NewRow : If zhi <> "" Then dr.Item(LieName) = zhi
                    newtab.Rows.Add(dr)
                Else
                    If zhi <> "" Then dr = newtab.NewRow : dr.Item(LieName) = zhi : newtab.Rows.Add(dr)
                End If
                oldlos = i + 1
            End If
        Next
        ' Takes the text after the last comma. This is skipped when the string ends in a comma,
        ' because oldlos is then past the end.
        If oldlos <= los Then
            Dim zhi As String
            zhi = Mid(zhifu, oldlos, los - oldlos + 1)
            If null增加空白行 = True Then
                dr2 = newtab.NewRow : If zhi <> "" Then dr2.Item(LieName) = zhi
                newtab.Rows.Add(dr2)
            Else
                If zhi <> "" Then dr2 = newtab.NewRow : dr2.Item(LieName) = zhi : newtab.Rows.Add(dr2)
            End If
        End If
        Return newtab
    End Function
    ''' <summary>
    ''' Fills the SQL text's result into a new DataTable, opening Conn first when it is closed.
    ''' </summary>
    Public Function GetDataTable(ByVal sqls As String) As DataTable
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adat As New SqlDataAdapter(sqls, Conn)
        Dim tab As New DataTable
        adat.Fill(tab)
        GetDataTable = tab
    End Function
    ''' <summary>
    ''' Selects the first item whose text equals T. Failing that, it applies ts.QuKongQian to both T
    ''' and each item and selects the first item that then matches. The selection stays unchanged
    ''' when nothing matches or the list is empty.
    ''' </summary>
    Public Sub SetCombobox(ByVal com As ComboBox, ByVal T As String)
        If com.Items.Count > 0 Then
            Dim i As Integer
            For i = 0 To com.Items.Count - 1
                If T = com.Items(i).ToString Then com.SelectedIndex = i : Exit Sub
            Next
            T = ts.QuKongQian(T)
            If T <> "" Then
                For i = 0 To com.Items.Count - 1
                    If T = ts.QuKongQian(com.Items(i).ToString) Then com.SelectedIndex = i : Exit Sub
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the ztedit rows for account set zhangtao and category lei, ordered by name; an empty
    ''' nian includes all years.
    ''' </summary>
    Public Function TiaoJiantable(ByVal zhangtao As String, ByVal nian As String, ByVal lei As String) As DataTable
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        Dim adat2 As SqlDataAdapter
        If nian = "" Then
            adat2 = New SqlDataAdapter(NewCommand("select * from ztedit where zhangtao=@p0 and lei=@p1 order by name", zhangtao, lei))
        Else
            adat2 = New SqlDataAdapter(NewCommand("select * from ztedit where zhangtao=@p0 and nian=@p1 and lei=@p2 order by name", zhangtao, nian, lei))
        End If
        Dim dset As New DataSet
        adat2.Fill(dset, "biao")
        TiaoJiantable = dset.Tables("biao")
        Conn.Close()
    End Function
    ''' <summary>
    ''' Counts the ztedit rows for zt and lei, plus nian when given, whose column ZiDuanName equals
    ''' findname. The column name is quoted by QuoteName and the value is bound as a parameter. An
    ''' empty zt shows a message and returns 0.
    ''' </summary>
    Public Function findint(ByVal zt As String, ByVal nian As String, ByVal lei As String, ByVal ZiDuanName As String, ByVal findname As String) As Integer
        Dim dset As New DataSet
        If zt <> "" Then
            If Conn.State = ConnectionState.Closed Then Conn.Open()
            If nian = "" Then
                GetDataSetWith(dset, "bxzt", "select * from ztedit where zhangtao=@p0 and lei=@p1 and " & QuoteName(ZiDuanName) & "=@p2", zt, lei, findname)
            Else
                GetDataSetWith(dset, "bxzt", "select * from ztedit where zhangtao=@p0 and nian=@p1 and lei=@p2 and " & QuoteName(ZiDuanName) & "=@p3", zt, nian, lei, findname)
            End If
            findint = dset.Tables("bxzt").Rows.Count
            Conn.Close()
        Else
            MsgBox("findint:帐套不能为空")
        End If
    End Function
    ''' <summary>
    ''' Deletes only the first row whose lie text equals zhi and whose TiaoJianLie text equals
    ''' TiaoJian, both compared exactly and case-sensitively. The change is made on the Tab passed
    ''' in.
    ''' </summary>
    Public Function del指定表列文本行(ByVal Tab As DataTable, ByVal lie As String, ByVal zhi As String, ByVal TiaoJianLie As String, ByVal TiaoJian As String) As DataTable
        If Tab.Rows.Count > 0 Then
            Dim i As Integer
            i = 0
            Do While i < Tab.Rows.Count
                If Tab.Rows(i).Item(lie).ToString = zhi Then
                    If Tab.Rows(i).Item(TiaoJianLie).ToString = TiaoJian Then
                        Tab.Rows(i).Delete()
                        Exit Do
                    End If
                    i += 1
                Else
                    i += 1
                End If
            Loop
        End If
    End Function
    ''' <summary>
    ''' Counts the rows of table biao whose column ziduan equals zhi, or, when zhi is empty, whose
    ''' ziduan is NULL. It returns -1 when biao or ziduan is empty. Both names go through QuoteName,
    ''' while zhi is bound as a parameter.
    ''' </summary>
    Public Function dfind(ByVal biao As String, ByVal ziduan As String, ByVal zhi As String) As Integer
        If Conn.State = ConnectionState.Closed Then Conn.Open()
        If biao <> "" And ziduan <> "" Then
            If zhi <> "" Then
                Dim dset As New DataSet
                Dim adat As New SqlDataAdapter(NewCommand("select * from " & QuoteName(biao) & " where " & QuoteName(ziduan) & "=@p0", zhi))
                adat.Fill(dset, biao)
                dfind = dset.Tables(biao).Rows.Count
            Else
                Dim dset As New DataSet
                ' An empty zhi is treated as "no value", so the query tests IS NULL rather than =
                ' ''.
                Dim adat As New SqlDataAdapter("select * from " & QuoteName(biao) & " where " & QuoteName(ziduan) & " IS NULL", Conn)
                adat.Fill(dset, biao)
                dfind = dset.Tables(biao).Rows.Count
            End If
        Else
            dfind = -1
        End If
        Conn.Close()
    End Function
    ''' <summary>
    ''' Runs TiaoJian as SQL text and returns its row count.
    ''' </summary>
    Public Function HongShu(ByVal TiaoJian As String) As Integer
        Dim ds As New DataSet
        GetDataSet(ds, TiaoJian, "biao")
        HongShu = ds.Tables("biao").Rows.Count
    End Function
    ''' <summary>
    ''' Returns a new table with tab's schema holding tab's rows in the order given by sorting on
    ''' lie (one column or a comma list) in direction FangFa, "ASC" by default. As a side effect it
    ''' sets tab.DefaultView.Sort. A Nothing tab or empty lie returns an empty table with no
    ''' columns; a tab with no rows returns an empty clone. Most merge routines here call it to put
    ''' rows in code order.
    ''' </summary>
    Public Function ToDataTabDesc(ByVal tab As DataTable, ByVal lie As String, Optional ByVal FangFa As String = "ASC") As DataTable
        Dim nEwtab As New DataTable
        If tab Is Nothing = False Then
            If lie <> "" Then
                nEwtab = tab.Clone
                If tab.Rows.Count > 0 Then
                    Dim viw As New DataView
                    ' With a comma list, FangFa applies only to the last column; the others use
                    ' the default ascending order. For example, "bh,czLie ASC" sorts both
                    ' ascending.
                    tab.DefaultView.Sort = lie & " " & FangFa
                    viw = tab.DefaultView
                    Dim i, j As Integer, dr As DataRow
                    For i = 0 To tab.Rows.Count - 1
                        dr = Nothing
                        dr = nEwtab.NewRow
                        For j = 0 To tab.Columns.Count - 1
                            dr(j) = viw.Item(i).Item(j)
                        Next
                        nEwtab.Rows.Add(dr)
                    Next
                    Return nEwtab
                Else
                End If
            End If
        End If
        Return nEwtab
    End Function
    ''' <summary>
    ''' Collapses rows of btab with the same bh, ignoring case, into one row per code whose lie
    ''' columns hold the sums of Val over that group; the rows are sorted by bh first. Example: A 1,
    ''' A 2, B 5 gives A 3 and B 5. The result uses btab's schema, and columns outside bh and lie
    ''' stay null. Rows with an empty code sort first and produce no row of their own unless every
    ''' code is empty.
    ''' </summary>
    Public Function HiuZongTab汇总一个(ByVal btab As DataTable, ByVal bh As String, ByVal lie As String) As DataTable
        Dim AddTo As New DataTable
        AddTo = ToDataTabDesc(btab, bh, "ASC")
        ' An empty btab returns the sorted, empty copy.
        If btab.Rows.Count = 0 Then Return AddTo
        Dim i, j, rowsi, jishu, z As Integer
        j = ts.ZuShu(lie)
        Dim sj() As String
        ReDim sj(j)
        For i = 1 To j
            sj(i) = ts.QuShu(lie, i)
        Next
        Dim nowbh As String
        nowbh = ""
        Dim ArrayHJ() As Double
        ReDim ArrayHJ(j)
        Dim newtab As New DataTable
        newtab = btab.Clone
        Dim dba As DataRow
        For rowsi = 0 To AddTo.Rows.Count - 1
            ' A new code closes the previous group: its totals are written as a row, then the
            ' totals restart from the current row.
            If AddTo.Rows(rowsi).Item(bh).ToString.ToLower <> nowbh.ToLower Then
                If nowbh <> "" Then
                    dba = Nothing
                    dba = newtab.NewRow
                    For i = 1 To j
                        dba.Item(sj(i)) = ArrayHJ(i)
                    Next
                    dba.Item(bh) = nowbh
                    newtab.Rows.Add(dba)
                End If
                nowbh = AddTo.Rows(rowsi).Item(bh).ToString
                For jishu = 1 To j
                    ArrayHJ(jishu) = Val(AddTo.Rows(rowsi).Item(sj(jishu)).ToString)
                Next
                Continue For
            Else
                For z = 1 To j
                    ArrayHJ(z) = ArrayHJ(z) + Val(AddTo.Rows(rowsi).Item(sj(z)).ToString)
                Next
            End If
        Next

        ' The last group has no following code to close it, so it is written after the loop.
        dba = Nothing
        dba = newtab.NewRow
        For i = 1 To j
            dba.Item(sj(i)) = ArrayHJ(i)
        Next
        dba.Item(bh) = nowbh
        newtab.Rows.Add(dba)
        Return newtab
    End Function
    ''' <summary>
    ''' Finds a code present in both tables. It lists tab1's codes tagged t1=1 and tab2's codes
    ''' tagged t2=2 in TimTab, then sums per code with HiuZongTab汇总一个; a code in both tables ends
    ''' with both sums positive. With pipei完全批配 True it returns the first such code in ascending
    ''' order: tab1 codes 101 and 102 with tab2 codes 102 and 103 give "102". It returns "" when
    ''' nothing matches or either table is Nothing or empty. The declared return type is Object, and
    ''' every call in this class passes True.
    ''' </summary>
    Private Function GetJiaoHiuhao交汇号(ByVal tab1 As DataTable, ByVal tab2 As DataTable, _
    ByVal bhlie1 As String, ByVal bhlie2 As String, Optional ByVal pipei完全批配 As Boolean = False)
        GetJiaoHiuhao交汇号 = ""
        Dim i, j As Integer, TimTab As DataTable, dr As DataRow, sHeji As String
        If tab1 Is Nothing = False And tab2 Is Nothing = False Then
            If tab1.Rows.Count > 0 And tab2.Rows.Count > 0 Then
                TimTab = New DataTable
                TimTab.Columns.Add("bh", Type.GetType("System.String"))
                TimTab.Columns.Add("t1", Type.GetType("System.Double"))
                TimTab.Columns.Add("t2", Type.GetType("System.Double"))
                ' The interleaving only decides the order in which rows enter TimTab. That order
                ' is discarded when HiuZongTab汇总一个 sorts by code.
                If tab1.Rows.Count > tab2.Rows.Count Then
                    Do While i <= tab1.Rows.Count - 1
                        dr = Nothing
                        dr = TimTab.NewRow
                        dr.Item("bh") = tab1.Rows(i).Item(bhlie1).ToString
                        dr.Item("t1") = "1"
                        TimTab.Rows.Add(dr)
                        i += 1
                        If j <= tab2.Rows.Count - 1 Then
                            dr = Nothing : dr = TimTab.NewRow : dr.Item("bh") = tab2.Rows(j).Item(bhlie2).ToString : dr.Item("t2") = "2" : TimTab.Rows.Add(dr)
                            j += 1
                        End If
                    Loop
                Else
                    Do While j <= tab2.Rows.Count - 1
                        dr = Nothing : dr = TimTab.NewRow : dr.Item("bh") = tab2.Rows(j).Item(bhlie2).ToString : dr.Item("t2") = "2" : TimTab.Rows.Add(dr)
                        j += 1
                        If i <= tab1.Rows.Count - 1 Then
                            dr = Nothing : dr = TimTab.NewRow : dr.Item("bh") = tab1.Rows(i).Item(bhlie1).ToString : dr.Item("t1") = "1" : TimTab.Rows.Add(dr)
                            i += 1
                        End If
                    Loop

                End If
                Dim newttabHJ As DataTable = HiuZongTab汇总一个(TimTab, "bh", "t1,t2")
                '2)汇总下有没有一对多
                If pipei完全批配 = True Then
                    For i = 0 To newttabHJ.Rows.Count - 1
                        If Val(newttabHJ.Rows(i).Item("t1").ToString) > 0 And Val(newttabHJ.Rows(i).Item("t2").ToString) > 0 Then
                            Return newttabHJ.Rows(i).Item("bh").ToString
                        End If
                    Next
                Else
                    ' Prefix mode: starting from the first shared code, it walks back over
                    ' earlier, shorter codes. Each one that is a prefix of the current candidate,
                    ' ignoring case, replaces the candidate; the first shorter code that is not a
                    ' prefix ends the walk. Example: rows 1, 10, 101 with 101 shared return "1".
                    For i = 0 To newttabHJ.Rows.Count - 1
                        If Val(newttabHJ.Rows(i).Item("t1").ToString) > 0 And Val(newttabHJ.Rows(i).Item("t2").ToString) > 0 Then
                            sHeji = newttabHJ.Rows(i).Item("bh").ToString
                            If i > 0 Then
                                For j = i - 1 To 0 Step -1
                                    If Len(newttabHJ.Rows(j).Item("bh")) < Len(sHeji) Then
                                        If Mid(sHeji, 1, Len(newttabHJ.Rows(j).Item("bh"))).ToLower <> newttabHJ.Rows(j).Item("bh").ToString.ToLower Then
                                            Return sHeji '有一对多到结果
                                        Else
                                            sHeji = newttabHJ.Rows(j).Item("bh")
                                        End If
                                    End If
                                Next
                                Return sHeji   '有一对多到结果
                            Else
                                Return sHeji   '有一对多到结果
                            End If
                        End If
                    Next
                End If

            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the index of the first row whose bhlie equals bh ignoring case. With pipei完全批配 False
    ''' it returns the first row whose value starts with bh, so bh "10" matches "1001". It returns
    ''' -1 for an empty bh, an empty table or no match.
    ''' </summary>
    Private Function GetBHrow编号行(ByVal tab As DataTable, ByVal bhlie As String, ByVal bh As String, _
    Optional ByVal pipei完全批配 As Boolean = False) As Integer
        GetBHrow编号行 = -1
        If bh = "" Then Exit Function
        If tab.Rows.Count > 0 Then
            Dim i As Integer
            If pipei完全批配 = True Then
                For i = 0 To tab.Rows.Count - 1
                    If tab.Rows(i).Item(bhlie).ToString.ToLower = bh.ToLower Then
                        Return i
                    End If
                Next
            Else
                For i = 0 To tab.Rows.Count - 1
                    If Mid(tab.Rows(i).Item(bhlie), 1, Len(bh)).ToLower = bh.ToLower Then
                        Return i
                    End If
                Next
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns, in ascending code order, one row per code found in both tables. tab2's rows are
    ''' summed per code over the lie columns, and each sum is emitted when tab1 also has that code.
    ''' Example: tab1 codes A, B, C with tab2 rows B 2, B 3, D 1 give one row, B 5. The result has
    ''' tab2's schema, with other columns null. If either table is empty, an empty clone of tab2 is
    ''' returned.
    ''' </summary>
    Public Function HiuZongDatatab汇总两个(ByVal tab1 As DataTable, ByVal tab1bh As String, _
    ByVal tab2 As DataTable, ByVal tab2bh As String, ByVal lie As String) As DataTable
        If tab1.Rows.Count > 0 And tab2.Rows.Count > 0 Then
            Dim OldTab, NewTab, AddTo As New DataTable
            OldTab = ToDataTabDesc(tab1, tab1bh, "ASC")
            AddTo = HiuZongTab汇总一个(tab2, tab2bh, lie)
            '1)汇总要加的，（不排序）
            Dim zs, i, j, z As Integer
            zs = ts.ZuShu(lie)
            Dim sj() As String
            ReDim sj(zs)
            For i = 1 To zs
                sj(i) = ts.QuShu(lie, i)
            Next
            '2》先添加OldTab的全部到新表，边添加边合并或累加：必须2者双方的编码都排好序
            Dim dba As DataRow
            NewTab = New DataTable
            NewTab = AddTo.Clone
            Dim jhbh As String
            ' The merge starts from the first code the two tables share. If there is none, the
            ' empty result is returned.
            jhbh = GetJiaoHiuhao交汇号(OldTab, AddTo, tab1bh, tab2bh, True)
            If jhbh = "" Then Return NewTab
            '-----------------------------------------------------------------
            Dim row1, row2 As Integer
            row1 = 0
            row2 = 0
            row1 = GetBHrow编号行(OldTab, tab1bh, jhbh, True)
            row2 = GetBHrow编号行(AddTo, tab2bh, jhbh, True)
            '-----------------------------------------------------------------
            If row1 <> -1 And row2 <> -1 Then
                ' Forward merge over two code-sorted tables. row1 moves only past a match, so each
                ' tab1 row is used at most once, and an AddTo code with no partner leaves row1
                ' where it was.
                For i = row2 To AddTo.Rows.Count - 1
                    For j = row1 To OldTab.Rows.Count - 1
                        If AddTo.Rows(i).Item(tab2bh).ToString.ToLower = OldTab.Rows(j).Item(tab1bh).ToString.ToLower And _
                        AddTo.Rows(i).Item(tab2bh).ToString <> "" Then
                            dba = Nothing
                            dba = NewTab.NewRow
                            dba.Item(tab2bh) = OldTab.Rows(j).Item(tab1bh).ToString
                            For z = 1 To zs
                                ' Values are written as text, and the column types taken from
                                ' tab2's schema convert them.
                                dba.Item(sj(z)) = AddTo.Rows(i).Item(sj(z)).ToString
                            Next
                            NewTab.Rows.Add(dba)
                            row1 = j + 1
                            Exit For
                        End If
                    Next
                    If row1 = OldTab.Rows.Count Then Exit For
                Next
            End If
            Return NewTab
        Else
            Return tab2.Clone
        End If
    End Function
    ''' <summary>
    ''' Creates a table with one String column per name in bstring, followed by one Double column
    ''' per name in bdouble. For example, ("bh,mc", "je") gives bh and mc as String and je as
    ''' Double. Empty lists add no columns, and a repeated name makes Columns.Add throw.
    ''' </summary>
    Public Function GetNewDateTableStrOrDouble新表(ByVal bstring As String, Optional ByVal bdouble As String = "") As DataTable
        Dim jishu, j As Integer
        GetNewDateTableStrOrDouble新表 = New DataTable
        If bstring <> "" Then
            j = ts.ZuShu(bstring)
            For jishu = 1 To j
                GetNewDateTableStrOrDouble新表.Columns.Add(ts.QuShu(bstring, jishu), Type.GetType("System.String"))
            Next
        End If
        If bdouble <> "" Then
            j = ts.ZuShu(bdouble)
            For jishu = 1 To j
                GetNewDateTableStrOrDouble新表.Columns.Add(ts.QuShu(bdouble, jishu), Type.GetType("System.Double"))
            Next
        End If
    End Function
    ''' <summary>
    ''' Right-joins btab1's btab1lie columns onto btab2 by codes bh1 and bh2. A copy of btab2 gets
    ''' column yuanshipaiXuss holding each row's position. Both tables are sorted by code for
    ''' Get右联接文本, and its result is then sorted by yuanshipaiXuss. btab2 itself is unchanged because
    ''' the extra column goes onto the copy.
    ''' </summary>
    Public Function Get无排序右联接(ByVal btab1 As DataTable, ByVal bh1 As String, ByVal btab1lie As String, _
   ByVal btab2 As DataTable, ByVal bh2 As String, ByVal tab2zhi As String, _
   Optional ByVal Youtab右表重复 As Boolean = False) As DataTable
        Dim newtab, tab1 As New DataTable, NewTab2 As DataTable
        Dim nu As New DataColumn("yuanshipaiXuss", Type.GetType("System.Double"))
        tab1 = ToDataTabDesc(btab1, bh1, "ASC")
        btab2 = btab2.Copy
        btab2.Columns.Add(nu)
        Dim j As Integer
        If btab2.Rows.Count > 0 Then
            For j = 0 To btab2.Rows.Count - 1
                btab2.Rows(j)("yuanshipaiXuss") = j
            Next
        End If
        Dim tab2 As New DataTable
        tab2 = ToDataTabDesc(btab2, bh2, "ASC")
        newtab = New DataTable
        ' The position column rides along as one more tab2 column; the two branches differ only in
        ' whether a comma is needed before it.
        If tab2zhi <> "" Then
            newtab = Get右联接文本(tab1, bh1, btab1lie, tab2, bh2, tab2zhi & ",yuanshipaiXuss", Youtab右表重复)
        Else
            newtab = Get右联接文本(tab1, bh1, btab1lie, tab2, bh2, tab2zhi & "yuanshipaiXuss", Youtab右表重复)
        End If
        '对原排序序号进行一次自由升序排序，
        NewTab2 = ToDataTabDesc(newtab, "yuanshipaiXuss", "ASC")
        Return NewTab2
    End Function
    ''' <summary>
    ''' Right join on codes; both tables must be sorted ascending by code. Every btab2 row is copied
    ''' with bh2 and the tab2zhi columns, then btab1's btab1lie columns are filled in on rows whose
    ''' codes match ignoring case. The result columns are bh2, tab2zhi and btab1lie, all String. The
    ''' one exception is a tab2zhi of exactly "id", which becomes a Double column placed after
    ''' btab1lie. Unmatched rows keep null btab1lie values.
    ''' </summary>
    Public Function Get右联接文本(ByVal btab1 As DataTable, ByVal bh1 As String, ByVal btab1lie As String, _
    ByVal btab2 As DataTable, ByVal bh2 As String, ByVal tab2zhi As String, _
    Optional ByVal Youtab右表重复 As Boolean = False) As DataTable
        Dim newtab As New DataTable, zs1, z As Integer
        Dim lzText As String, j, zs2 As Integer
        Dim slz(), slz2() As String
        If tab2zhi = "" Then
            newtab = GetNewDateTableStrOrDouble新表(bh2 & "," & btab1lie, "")
        ElseIf tab2zhi.ToLower = "id" Then
            newtab = GetNewDateTableStrOrDouble新表(bh2 & "," & btab1lie, tab2zhi)
        Else
            newtab = GetNewDateTableStrOrDouble新表(bh2 & "," & tab2zhi & "," & btab1lie, "")
        End If
        Get右联接文本 = newtab
        If btab2 Is Nothing Then Exit Function
        ' An empty btab2 returns the empty, already shaped table.
        If btab2.Rows.Count = 0 Then Return newtab
        '1候，先添加右表全部行到新表，
        zs1 = ts.ZuShu(btab1lie)
        ReDim slz2(zs1)
        If btab1lie <> "" Then
            For j = 1 To zs1
                slz2(j) = ts.QuShu(btab1lie, j)
            Next
        End If
        zs2 = ts.ZuShu(tab2zhi)
        ReDim slz(zs2)
        For j = 1 To zs2
            slz(j) = ts.QuShu(tab2zhi, j)
        Next
        Dim dr As DataRow
        For j = 0 To btab2.Rows.Count - 1
            dr = Nothing
            dr = newtab.NewRow
            dr.Item(bh2) = btab2.Rows(j).Item(bh2)
            If zs2 > 0 Then
                For z = 1 To zs2
                    dr.Item(slz(z)) = btab2.Rows(j).Item(slz(z))
                Next
            End If
            newtab.Rows.Add(dr)
        Next

        '2)若左有，则赋值左的所有列到新表
        If btab1 Is Nothing Then
            Get右联接文本 = newtab
            Exit Function
        End If
        If btab1.Rows.Count = 0 Then
            Get右联接文本 = newtab
            Exit Function
        End If

        ' The scan starts at the first code both tables share. With none, the right rows are
        ' returned without left values.
        lzText = GetJiaoHiuhao交汇号(newtab, btab1, bh2, bh1, True)

        If lzText = "" Then
            Get右联接文本 = newtab
            Exit Function
        End If
        Dim rowC, rowZ As Integer
        rowC = 0
        rowZ = 0
        rowC = GetBHrow编号行(newtab, bh2, lzText, True)
        rowZ = GetBHrow编号行(btab1, bh1, lzText, True)
        Dim SrepeatBH As String, inn As Integer
        SrepeatBH = ""
        ' rowZ is a forward cursor into btab1. It moves one row after a match, or when btab1's
        ' code sorts below the right code, and never past btab1's last row.
        For j = rowC To newtab.Rows.Count - 1
            For inn = rowZ To btab1.Rows.Count - 1
                If newtab.Rows(j).Item(bh2).ToString.ToLower = btab1.Rows(inn).Item(bh1).ToString.ToLower Then
                    For z = 1 To zs1
                        newtab.Rows(j).Item(slz2(z)) = btab1.Rows(inn).Item(slz2(z))
                    Next
                    If j > 0 Then '防止出现重复结果，当只取1条时。以要保留
                        ' With Youtab右表重复 True, the cursor advances only when the previous right
                        ' row's code differs from SrepeatBH, the code remembered from earlier
                        ' rows, so consecutive right rows with the same code can reuse one left
                        ' row. With False, it advances after every match.
                        If Youtab右表重复 = True Then
                            If SrepeatBH.ToLower <> newtab.Rows(j - 1).Item(bh2).ToString.ToLower Then
                                If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                            End If
                            If j = rowC Then
                                SrepeatBH = newtab.Rows(j).Item(bh2).ToString
                            Else
                                SrepeatBH = newtab.Rows(j - 1).Item(bh2).ToString
                            End If
                        Else
                            If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                        End If
                    Else
                        If Youtab右表重复 = False Then
                            If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                        Else
                            SrepeatBH = newtab.Rows(j).Item(bh2).ToString
                        End If
                    End If

                    Exit For
                ElseIf String.Compare(btab1.Rows(inn).Item(bh1).ToString, newtab.Rows(j).Item(bh2).ToString, True) < 0 Then
                    If j > 0 Then
                        If Youtab右表重复 = True Then
                            If SrepeatBH.ToLower <> newtab.Rows(j - 1).Item(bh2).ToString.ToLower Then
                                If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                            End If
                            SrepeatBH = newtab.Rows(j - 1).Item(bh2).ToString
                        Else
                            If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                        End If
                    Else
                        If Youtab右表重复 = False Then
                            If rowZ < btab1.Rows.Count - 1 Then rowZ = rowZ + 1
                        Else
                            SrepeatBH = newtab.Rows(j).Item(bh2).ToString
                        End If
                    End If

                End If
            Next
            If Youtab右表重复 = False Then If rowZ = btab1.Rows.Count Then Exit For

        Next
        Return newtab


    End Function
    ''' <summary>
    ''' Left join on codes; both tables must be sorted ascending by code. Every btab1 row is copied
    ''' with bh1 and btab1lie, then the tab2zhi columns are filled from btab2 rows whose code
    ''' matches ignoring case. All result columns are String. Each btab2 row fills at most one
    ''' result row and the search resumes after it, so duplicates pair up in order: left rows A, A
    ''' with one right row A give one filled A row.
    ''' </summary>
    Public Function Get左联接文本(ByVal btab1 As DataTable, ByVal bh1 As String, ByVal btab1lie As String, _
    ByVal btab2 As DataTable, ByVal bh2 As String, ByVal tab2zhi As String) As DataTable

        Dim newtab As New DataTable, jishu As Integer
        If btab1lie = "" Then
            newtab = GetNewDateTableStrOrDouble新表(bh1 & "," & tab2zhi, "")
        Else
            newtab = GetNewDateTableStrOrDouble新表(bh1 & "," & btab1lie & "," & tab2zhi, "")
        End If
        Get左联接文本 = newtab
        If btab1 Is Nothing Then Exit Function
        If btab1.Rows.Count = 0 Then Get左联接文本 = newtab : Exit Function
        Dim z, zs1 As Integer
        zs1 = ts.ZuShu(btab1lie)
        Dim slz1(), slz2() As String
        ReDim slz1(zs1)
        If btab1lie <> "" Then
            For z = 1 To zs1
                slz1(z) = ts.QuShu(btab1lie, z)
            Next
        End If
        Dim j As Integer, dr As DataRow
        For j = 0 To btab1.Rows.Count - 1
            dr = Nothing
            dr = newtab.NewRow
            '2)先预留数值列0：
            dr.Item(bh1) = btab1.Rows(j).Item(bh1)

            If zs1 > 0 Then
                For z = 1 To zs1
                    dr.Item(slz1(z)) = btab1.Rows(j).Item(slz1(z))
                Next
            End If
            newtab.Rows.Add(dr)
        Next
        If btab2 Is Nothing Then
            Get左联接文本 = newtab : Exit Function
        End If
        If btab2.Rows.Count = 0 Then
            Get左联接文本 = newtab : Exit Function
        End If
        '1候，先添加左表全部行到新表，
        Dim lzText As String
        ' Without a shared code, the copied left rows are returned as they are.
        lzText = GetJiaoHiuhao交汇号(newtab, btab2, bh1, bh2, True)
        If lzText = "" Then
            Get左联接文本 = newtab : Exit Function
        End If
        '-----------------------------------------------------------------
        Dim row1, row2 As Integer
        row1 = 0
        row2 = 0
        row1 = GetBHrow编号行(newtab, bh1, lzText, True)
        row2 = GetBHrow编号行(btab2, bh2, lzText, True)
        '-----------------------------------------------------------------
        Dim zs, i As Integer
        zs = ts.ZuShu(tab2zhi)
        ReDim slz2(zs)
        For jishu = 1 To zs
            slz2(jishu) = ts.QuShu(tab2zhi, jishu)
        Next

        For i = row2 To btab2.Rows.Count - 1
            For j = row1 To newtab.Rows.Count - 1
                If btab2.Rows(i).Item(bh2).ToString.ToLower = newtab.Rows(j).Item(bh1).ToString.ToLower Then
                    For jishu = 1 To zs
                        newtab.Rows(j).Item(slz2(jishu)) = btab2.Rows(i).Item(slz2(jishu))
                    Next
                    row1 = j + 1
                    Exit For
                End If
            Next
            ' Once row1 reaches the end of the result, no further btab2 row can find a partner, so
            ' the outer loop stops.
            If row1 = newtab.Rows.Count Then Exit For
        Next

        Get左联接文本 = newtab
    End Function
    ''' <summary>
    ''' Numeric variant of Get左联接文本. The result holds bh1 as String and the tab2zhi columns as
    ''' Double; only the codes are copied from btab1, and the values come from the matching btab2
    ''' row. Both inputs must be sorted by code, and rows without a match keep DBNull. A Nothing or
    ''' empty btab1 returns the empty, shaped table.
    ''' </summary>
    Public Function Get左联接数值(ByVal btab1 As DataTable, ByVal bh1 As String, _
    ByVal btab2 As DataTable, ByVal bh2 As String, ByVal tab2zhi As String) As DataTable
        Dim newtab As New DataTable
        newtab = GetNewDateTableStrOrDouble新表(bh1, tab2zhi) '初始化统表，
        Get左联接数值 = newtab
        If btab1 Is Nothing Then Exit Function
        If btab1.Rows.Count = 0 Then Exit Function
        Dim i, j As Integer
        Dim dr As DataRow
        For j = 0 To btab1.Rows.Count - 1
            dr = Nothing
            dr = newtab.NewRow
            '2)先预留数值列0：
            dr.Item(bh1) = btab1.Rows(j).Item(bh1)

            newtab.Rows.Add(dr)
        Next
        If btab2 Is Nothing Then
            Exit Function
        End If
        If btab2.Rows.Count = 0 Then
            Exit Function
        End If
        '1候，先添加左表全部行到新表，
        Dim lzText As String
        lzText = GetJiaoHiuhao交汇号(newtab, btab2, bh1, bh2, True)

        If lzText = "" Then
            Get左联接数值 = newtab : Exit Function
        End If
        '-----------------------------------------------------------------
        Dim row1, row2 As Integer
        row1 = 0
        row2 = 0
        row1 = GetBHrow编号行(newtab, bh1, lzText, True)
        row2 = GetBHrow编号行(btab2, bh2, lzText, True)
        '-----------------------------------------------------------------
        Dim zs As Integer
        zs = ts.ZuShu(tab2zhi)
        Dim sl(zs) As String
        For i = 1 To zs
            sl(i) = ts.QuShu(tab2zhi, i)
        Next
        Dim zdz As Integer
        For i = row2 To btab2.Rows.Count - 1
            For j = row1 To newtab.Rows.Count - 1
                '----------------------------
                If btab2.Rows(i).Item(bh2).ToString.ToLower = newtab.Rows(j).Item(bh1).ToString.ToLower Then
                    For zdz = 1 To zs
                        newtab.Rows(j).Item(sl(zdz)) = btab2.Rows(i).Item(sl(zdz))
                    Next
                    row1 = j + 1
                    Exit For
                End If
            Next
            If row1 = newtab.Rows.Count Then Exit For
        Next
        Get左联接数值 = newtab
    End Function
    ''' <summary>
    ''' Rolls amounts up a code hierarchy in place. Each parent row, with a shorter code, receives
    ''' the sums of the sumlie columns of its direct children: codes one level longer that start
    ''' with the parent's code. Levels are handled from the deepest upwards, so middle levels are
    ''' totalled before being added into higher ones. With Hj合计, a final row holding the totals of
    ''' the top-level rows is appended. Each parent must appear above its children, as a sort by
    ''' code gives.
    ''' </summary>
    Public Sub SumShangJi计算上级(ByRef tab As DataTable, ByVal bh As String, ByVal sumlie As String, Optional ByVal Hj合计 As Boolean = False)
        If tab Is Nothing Then Exit Sub
        If tab.Rows.Count = 0 Then Exit Sub
        '-----------------------------------------------------
        '1)找出应略掉的级别
        Dim zerobh As String
        ' c(1) tracks the shortest code length, c(2) the longest seen so far, and zerobh the
        ' length steps between levels.
        Dim c(2) As Integer, i As Integer
        c(1) = 200 ' 最小，
        For i = 0 To tab.Rows.Count - 1
            Dim MyLen As Integer
            MyLen = Len(tab.Rows(i).Item(bh).ToString)
            ' Levels are learned in the order rows appear. Codes of lengths 4, 6, 8 yield the
            ' steps "4,2,2", so a length first seen after a longer one is not recorded as a level.
            If MyLen > c(2) Then
                If c(2) = 0 Then
                    zerobh = MyLen.ToString
                Else
                    zerobh = zerobh & "," & (MyLen - c(2)).ToString
                End If
                c(2) = MyLen
            End If
            If MyLen < c(1) Then
                c(1) = MyLen
            End If
        Next
        Dim zs As Integer

        Dim zhangjie(2) As Integer
        Dim BhLen() As Integer
        zs = ts.ZuShu(zerobh)
        ReDim BhLen(zs)
        Dim j As Integer

        ' BhLen turns the steps into level lengths, such as 4, 6, 8. zhangjie(1) and zhangjie(2)
        ' are the level numbers of the shortest and longest codes.
        For i = 1 To zs
            j = j + Val(ts.QuShu(zerobh, i))
            BhLen(i) = j
            If j = c(1) Then zhangjie(1) = i
            If j = c(2) Then zhangjie(2) = i
        Next
        Dim setok As Integer
        setok = BhLen(zhangjie(1))

        '-----------------------------------------------------
        Dim Getsumlie As String
        Getsumlie = ""
        Dim zsSum As Integer
        zsSum = ts.ZuShu(sumlie)
        Dim Lz(zsSum) As Double, Lzm(zsSum) As String, xk As Integer
        For i = 1 To zsSum
            Lzm(i) = ts.QuShu(sumlie, i)
        Next
        With tab

            If zhangjie(2) - zhangjie(1) > 0 Then
                For j = zhangjie(2) To zhangjie(1) + 1 Step -1
                    ' Bottom-up scan for level j. Consecutive child rows with the same parent
                    ' prefix add into Lz, and a row of the parent's length receives Lz and clears
                    ' the run. Example: 1001, then 100101 with 5 and 100102 with 7, gives 1001 the
                    ' value 12.
                    For i = tab.Rows.Count - 1 To 0 Step -1
                        If Getsumlie <> "" Then
                            If Len(tab.Rows(i).Item(bh).ToString) = BhLen(j) Then
                                If Mid(tab.Rows(i).Item(bh).ToString, 1, BhLen(j - 1)) = Mid(Getsumlie, 1, BhLen(j - 1)) Then
                                    For xk = 1 To zsSum
                                        Lz(xk) = Lz(xk) + Val(tab.Rows(i).Item(Lzm(xk)).ToString)
                                    Next
                                    Getsumlie = tab.Rows(i).Item(bh).ToString
                                Else
                                    For xk = 1 To zsSum
                                        Lz(xk) = Val(tab.Rows(i).Item(Lzm(xk)).ToString)
                                    Next
                                    Getsumlie = tab.Rows(i).Item(bh).ToString
                                End If
                            Else
                                If Len(tab.Rows(i).Item(bh).ToString) = BhLen(j - 1) Then
                                    For xk = 1 To zsSum
                                        tab.Rows(i).Item(Lzm(xk)) = Lz(xk)
                                    Next
                                    Getsumlie = ""
                                End If
                            End If
                        Else
                            If Len(tab.Rows(i).Item(bh).ToString) = BhLen(j) Then
                                For xk = 1 To zsSum
                                    Lz(xk) = Val(tab.Rows(i).Item(Lzm(xk)).ToString)
                                Next
                                Getsumlie = tab.Rows(i).Item(bh).ToString
                            End If
                        End If
                    Next
                Next
            End If

            If Hj合计 = True Then
                '3）计算加一级的总和
                Dim newrow As DataRow, hj2() As Double
                ReDim hj2(zsSum)
                For i = 0 To tab.Rows.Count - 1
                    ' setok is the top level's code length, so only top-level rows enter the grand
                    ' total.
                    If Len(.Rows(i).Item(bh).ToString) = setok Then
                        For j = 1 To zsSum
                            hj2(j) = hj2(j) + Val(.Rows(i).Item(Lzm(j)).ToString)
                        Next
                    End If
                Next
                '4）增加一行，汇总的
                newrow = tab.NewRow
                For j = 1 To zsSum
                    newrow.Item(Lzm(j)) = hj2(j)
                Next
                tab.Rows.Add(newrow)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Appends a total row. With Wei above 0 it sums only rows whose bh has Wei characters;
    ''' otherwise it sums every row. Example: Wei 4 over codes 1001 (10), 100101 (4) and 1002 (5)
    ''' totals 15. Only the sum columns get values.
    ''' </summary>
    Public Sub HeJi增一行合计(ByRef tab As DataTable, ByVal bh As String, ByVal sumlie As String, ByVal Wei As Integer)
        Dim zsSum As Integer
        zsSum = ts.ZuShu(sumlie)
        Dim Lzm(zsSum) As String, hj(zsSum) As Double, i As Integer
        Dim j As Integer
        For i = 1 To zsSum
            Lzm(i) = ts.QuShu(sumlie, i)
        Next

        '3）计算加一级的总和
        If Wei > 0 Then
            For i = 0 To tab.Rows.Count - 1
                If Len(tab.Rows(i).Item(bh).ToString) = Wei Then
                    For j = 1 To zsSum
                        hj(j) = hj(j) + Val(tab.Rows(i).Item(Lzm(j)).ToString)
                    Next
                End If
            Next
        Else
            For i = 0 To tab.Rows.Count - 1
                For j = 1 To zsSum
                    hj(j) = hj(j) + Val(tab.Rows(i).Item(Lzm(j)).ToString)
                Next
            Next
        End If
        '4）增加一行，汇总的
        Dim newrow As DataRow
        newrow = tab.NewRow
        For j = 1 To zsSum
            newrow.Item(Lzm(j)) = hj(j)
        Next
        tab.Rows.Add(newrow)
    End Sub
    '对TAB里内容为零的行进行删除，
    Public Sub DelRowTab删零行(ByRef tab As DataTable, ByVal lie As String, Optional ByVal GX更新 As Boolean = False)
        ' Deletes rows whose lie columns all have Val 0; empty or non-numeric text counts as 0, so
        ' a row is kept if any listed column is nonzero. GX更新 only switches between the Do While
        ' loop, which advances only on kept rows, and a plain For loop. Both end with
        ' AcceptChanges, and an empty table is left as it is.
        If tab.Rows.Count > 0 Then
            Dim zs, i, j, k As Integer
            zs = ts.ZuShu(lie)
            Dim slie() As String
            ReDim slie(zs)
            For i = 1 To zs
                slie(i) = ts.QuShu(lie, i)
            Next
            If GX更新 = False Then
                Dim bl As Boolean
                Do While k < tab.Rows.Count
                    bl = False
                    For j = 1 To zs
                        If Val(tab.Rows(k).Item(slie(j)).ToString) <> 0 Then
                            bl = True
                        End If
                    Next
                    If bl = False Then
                        tab.Rows(k).Delete()
                    Else
                        k = k + 1
                    End If
                Loop
            Else
                Dim bl As Boolean
                For k = 0 To tab.Rows.Count - 1
                    bl = False
                    For j = 1 To zs
                        If Val(tab.Rows(k).Item(slie(j)).ToString) <> 0 Then
                            bl = True
                        End If
                    Next
                    If bl = False Then tab.Rows(k).Delete()
                Next
            End If
            tab.AcceptChanges()
        Else
        End If


    End Sub
    Public Sub DelRowTab删空行(ByRef tab As DataTable, ByVal lie As String, Optional ByVal GX更新 As Boolean = False)
        ' Works like DelRowTab删零行, but a row is deleted when every listed column reads as ""
        ' (DBNull included), so "0" counts as a value.
        If tab.Rows.Count > 0 Then
            Dim zs, i, j, k As Integer
            zs = ts.ZuShu(lie)
            Dim slie() As String
            ReDim slie(zs)
            For i = 1 To zs
                slie(i) = ts.QuShu(lie, i)
            Next
            If GX更新 = False Then
                Dim bl As Boolean
                Do While k < tab.Rows.Count
                    bl = False
                    For j = 1 To zs
                        If tab.Rows(k).Item(slie(j)).ToString <> "" Then
                            bl = True
                        End If
                    Next
                    If bl = False Then
                        tab.Rows(k).Delete()
                    Else
                        k = k + 1
                    End If
                Loop
            Else
                Dim bl As Boolean
                For k = 0 To tab.Rows.Count - 1
                    bl = False
                    For j = 1 To zs
                        If tab.Rows(k).Item(slie(j)).ToString <> "" Then
                            bl = True
                        End If
                    Next
                    If bl = False Then tab.Rows(k).Delete()
                Next

            End If
            tab.AcceptChanges()
        Else
        End If


    End Sub
    Public Sub DelFindzhiRowTab删指定值的行(ByRef tab As DataTable, ByVal lie As String, ByVal zhi As String, Optional ByVal GX更新 As Boolean = False)
        ' Deletes rows whose lie text equals zhi exactly and case-sensitively; an empty zhi,
        ' Nothing or an empty table do nothing. With GX更新 True, a plain For loop is used, and a
        ' message box appears if Rows.Count changes during it. AcceptChanges finishes the
        ' deletions.
        If zhi = "" Then Exit Sub
        If tab Is Nothing Then Exit Sub
        If tab.Rows.Count = 0 Then Exit Sub
        If tab.Rows.Count > 0 Then
            If GX更新 = False Then
                Dim j As Integer
                Do While j < tab.Rows.Count
                    If tab.Rows(j).Item(lie).ToString = zhi Then
                        tab.Rows(j).Delete()
                    Else
                        j = j + 1
                    End If
                Loop
            Else
                Dim jh, tabjishu As Integer
                jh = 0
                tabjishu = tab.Rows.Count
                Dim k As Integer
                For k = 0 To tab.Rows.Count - 1
                    If tab.Rows(k).Item(lie).ToString = zhi Then
                        tab.Rows(k).Delete()
                        jh = jh + 1
                        If tabjishu <> tab.Rows.Count Then MsgBox("变异")
                    End If
                Next
            End If
            tab.AcceptChanges()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Combines two tables' rows. With an empty tab1lie, tab2's rows are appended to tab1 itself by
    ''' column position, and tab1 is returned. Otherwise a new table with tab1's schema gets copies
    ''' of tab1's rows, then tab2's rows mapped by name: the i-th column of tab2lie fills the i-th
    ''' column of tab1lie, as with tab1lie "bh,je" and tab2lie "code,amt".
    ''' </summary>
    Public Function Hbto1两表合并(ByVal tab1 As DataTable, ByVal tab2 As DataTable, _
    ByVal tab1lie As String, ByVal tab2lie As String) As DataTable
        Dim FHtab As New DataTable, i, zs As Integer
        Dim sj1(), sj2() As String
        Dim dr As DataRow
        ' Copying by position requires tab2 to have no more columns than tab1, with values that
        ' convert to tab1's column types.
        If tab1lie = "" Then
            FHtab = tab1
            If tab2.Rows.Count > 0 Then
                Dim j As Integer
                For j = 0 To tab2.Rows.Count - 1
                    dr = tab1.NewRow
                    For i = 0 To tab2.Columns.Count - 1
                        dr(i) = tab2.Rows(j).Item(i)
                    Next
                    FHtab.Rows.Add(dr)
                Next
            End If
        Else 'else 后 tablie 列名不可相同，tablie可以不等于tabie
            zs = ts.ZuShu(tab1lie)
            ReDim sj1(zs), sj2(zs)
            FHtab = tab1.Clone
            For i = 1 To zs
                sj1(i) = ts.QuShu(tab1lie, i)
                sj2(i) = ts.QuShu(tab2lie, i)
            Next
            If tab1.Rows.Count > 0 Then
                Dim j As Integer, dr1 As DataRow
                For j = 0 To tab1.Rows.Count - 1
                    dr1 = FHtab.NewRow
                    For i = 0 To FHtab.Columns.Count - 1
                        dr1(i) = tab1.Rows(j).Item(i)
                    Next
                    FHtab.Rows.Add(dr1)
                Next
            End If
            If tab2.Rows.Count > 0 Then
                Dim j As Integer, dr2 As DataRow
                For j = 0 To tab2.Rows.Count - 1
                    dr2 = FHtab.NewRow
                    For i = 1 To zs
                        If sj1(i) <> "" And sj2(i) <> "" Then
                            dr2.Item(sj1(i)) = tab2.Rows(j).Item(sj2(i))
                        End If
                    Next
                    FHtab.Rows.Add(dr2)
                Next
            End If
        End If
        Return FHtab

    End Function

    ''' <summary>
    ''' Rewrites column lie as "year-month-day" text without zero padding, so month 3 and day 5 end
    ''' in "-3-5". Values that CDate cannot parse stay as they were. The same table is returned, and
    ''' Nothing returns Nothing. The column must accept strings.
    ''' </summary>
    Public Function TongYi日期格式YMD(ByVal tab As DataTable, ByVal lie As String) As DataTable
        If tab Is Nothing = False Then
            If tab.Rows.Count > 0 Then
                Dim j As Integer
                For j = 0 To tab.Rows.Count - 1
                    Try
                        tab.Rows(j).Item(lie) = CDate(tab.Rows(j).Item(lie).ToString).Year & _
                                "-" & CDate(tab.Rows(j).Item(lie).ToString).Month & _
                                "-" & CDate(tab.Rows(j).Item(lie).ToString).Day
                    Catch ex As Exception

                    End Try
                Next
            End If
            Return tab
        Else
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Sorts btab by the FZ分组 columns, then groups it and sums the hblie合并列 columns per group. A
    ''' row belongs to the current group while every group value matches it, ignoring case. "," is
    ''' removed before Val, so "1,200.5" adds 1200.5. Example: A 1, A 2, B 4 gives A 3 and B 4. With
    ''' no不合计 True, only the distinct groups are returned, and other columns stay null. Nothing
    ''' returns Nothing, and an empty table returns its sorted empty copy.
    ''' </summary>
    Public Function HB分组合并(ByVal btab As DataTable, ByVal FZ分组 As String, _
    ByVal hblie合并列 As String, Optional ByVal no不合计 As Boolean = False) As DataTable
        If btab Is Nothing Then Exit Function
        Dim SrcTab As New DataTable, newrow As DataRow, FHtab As DataTable
        '1)先按分组序进行排序
        Dim Hbzong, FZ As String, i, j As Integer
        FZ = FZ分组 : Hbzong = hblie合并列
        SrcTab = ToDataTabDesc(btab, FZ, "ASC")
        If btab.Rows.Count = 0 Then Return SrcTab
        Dim zsFZ As Integer, zsHB As Integer
        zsFZ = ts.ZuShu(FZ)
        zsHB = ts.ZuShu(Hbzong)
        Dim Slz(zsFZ), Sdz(zsHB), LasFz(zsFZ) As String
        Dim HeJiLz(zsHB) As Double
        For i = 1 To zsFZ
            Slz(i) = ts.QuShu(FZ, i) '分组的列，
            LasFz(i) = ""
        Next
        For i = 1 To zsHB '合并的项目，
            Sdz(i) = ts.QuShu(Hbzong, i)
            HeJiLz(i) = 0
        Next
        '2)再取分组的第一行，扫描下面所有分组一样的行，合并要合并的列(LZ次)
        FHtab = New DataTable
        FHtab = btab.Clone
        Dim bl As Boolean
        For j = 0 To SrcTab.Rows.Count - 1
            bl = False
            For i = 1 To zsFZ
                '只要有一个分组不一样了，就新加一行，否则就合并，所以取非，只要有分组值改值，下面的数据就是下一个分组了
                If SrcTab.Rows(j).Item(Slz(i)).ToString.ToLower <> LasFz(i).ToLower Then bl = True
            Next
            ' The first row sets the current group and always adds to the running totals.
            If j = 0 Then bl = False : For i = 1 To zsFZ : LasFz(i) = SrcTab.Rows(j).Item(Slz(i)).ToString : Next
            If bl = False Then ' 分组一样就合并，小计
                If no不合计 = False Then For i = 1 To zsHB : HeJiLz(i) = Val((SrcTab.Rows(j).Item(Sdz(i)).ToString).Replace(",", "")) + HeJiLz(i) : Next
            Else '否则新加一行
                ' A change of group writes the finished group, LasFz plus its totals, and restarts
                ' the totals from the current row.
                newrow = Nothing
                newrow = FHtab.NewRow
                If no不合计 = False Then
                    For i = 1 To zsHB
                        newrow.Item(Sdz(i)) = HeJiLz(i) ' 上次合并的小计，要加到新的一行
                        HeJiLz(i) = Val(SrcTab.Rows(j).Item(Sdz(i)).ToString.Replace(",", ""))
                    Next
                End If
                For i = 1 To zsFZ
                    newrow.Item(Slz(i)) = LasFz(i)
                    LasFz(i) = SrcTab.Rows(j).Item(Slz(i)).ToString
                Next
                If j > 0 Then FHtab.Rows.Add(newrow)
            End If
        Next
        '3)添加最后一行小计
        newrow = Nothing
        newrow = FHtab.NewRow
        If no不合计 = False Then
            For i = 1 To zsHB
                newrow.Item(Sdz(i)) = HeJiLz(i)
            Next
        End If
        For i = 1 To zsFZ
            newrow.Item(Slz(i)) = LasFz(i)
        Next
        FHtab.Rows.Add(newrow)
        '-------
        Return FHtab
    End Function
    ''' <summary>
    ''' Spreads one value column across group columns. Each row of tab, sorted by FenZuLie, becomes
    ''' a result row with its FanHuiLie columns copied. Its GetLie value goes into the column named
    ''' by its FenZuLie value if that value is listed in ZuZhi, otherwise into "qita". Example:
    ''' ZuZhi "east,west" and a row in group west with value 8 give west = 8. All columns are
    ''' String, and the names in FanHuiLie, ZuZhi and "qita" must be distinct.
    ''' </summary>
    Public Function FenLie分组分列(ByVal tab As DataTable, ByVal FanHuiLie As String, _
    ByVal FenZuLie As String, ByVal ZuZhi As String, ByVal GetLie As String) As DataTable
        Dim Ztab As New DataTable, ii As Integer
        Ztab = GetNewDateTableStrOrDouble新表("lie", "")
        For ii = 1 To ts.ZuShu(ZuZhi)
            Dim dr1 As DataRow
            dr1 = Nothing
            dr1 = Ztab.NewRow
            dr1.Item("lie") = ts.QuShu(ZuZhi, ii)
            Ztab.Rows.Add(dr1)
        Next
        Dim Pzutab, Bdaytab, feilei, newtab As DataTable, i, zs, j As Integer
        Dim sFan() As String
        Pzutab = New DataTable
        Pzutab = ToDataTabDesc(Ztab, "lie", "ASC")
        Bdaytab = New DataTable
        Bdaytab = ToDataTabDesc(tab, FenZuLie, "ASC")
        newtab = New DataTable
        newtab = GetNewDateTableStrOrDouble新表(FanHuiLie & "," & ZuZhi & ",qita", "")
        zs = ts.ZuShu(FanHuiLie)
        Dim dr As DataRow
        ReDim sFan(zs)
        For i = 1 To zs
            sFan(i) = ts.QuShu(FanHuiLie, i)
        Next

        Dim bl As Boolean
        If Bdaytab.Rows.Count > 0 Then '这行将要加到那哪个有份组列(LZ)中，
            For i = 0 To Bdaytab.Rows.Count - 1
                dr = Nothing
                dr = newtab.NewRow
                For j = 1 To zs
                    dr.Item(sFan(j)) = Bdaytab.Rows(i).Item(sFan(j))
                Next
                newtab.Rows.Add(dr)
                bl = False
                For j = 0 To Pzutab.Rows.Count - 1
                    If Bdaytab.Rows(i).Item(FenZuLie).ToString = Pzutab.Rows(j).Item("lie").ToString Then
                        ' Row i of newtab is the row just added, since exactly one result row is
                        ' added per source row.
                        newtab.Rows(i).Item(Pzutab.Rows(j).Item("lie").ToString) = Bdaytab.Rows(i).Item(GetLie)
                        bl = True
                        Exit For
                    End If
                Next
                If bl = False Then newtab.Rows(i).Item("qita") = Bdaytab.Rows(i).Item(GetLie)
            Next
        End If
        feilei = New DataTable
        Return newtab
    End Function
    ''' <summary>
    ''' Keeps only rows whose lie只一列 value is negative. Val ≥ 0 deletes a row, so empty and text
    ''' values, which give 0, are deleted too. x循环 selects the For loop instead of the Do While that
    ''' advances only on kept rows. Both end with AcceptChanges.
    ''' </summary>
    Public Sub Del删大于等于0的行(ByRef tab As DataTable, ByVal lie只一列 As String, Optional ByVal x循环 As Boolean = False)
        If tab.Rows.Count > 0 Then
            If x循环 = False Then
                Dim i As Integer
                Do While i < tab.Rows.Count
                    If Val(tab.Rows(i).Item(lie只一列).ToString) >= 0 Then
                        tab.Rows(i).Delete()
                    Else
                        i = i + 1
                    End If
                Loop
            Else
                Dim j As Integer
                For j = 0 To tab.Rows.Count - 1
                    If Val(tab.Rows(j).Item(lie只一列).ToString) >= 0 Then
                        tab.Rows(j).Delete()
                    End If
                Next
            End If
            tab.AcceptChanges()
        End If
    End Sub
    ''' <summary>
    ''' Keeps only rows whose lie只一列 value reads as 0, including empty and non-numeric text. Nonzero
    ''' rows are deleted, then AcceptChanges runs.
    ''' </summary>
    Public Sub Del删大不等于0的行(ByRef tab As DataTable, ByVal lie只一列 As String, Optional ByVal x循环 As Boolean = False)
        If tab.Rows.Count > 0 Then
            If x循环 = False Then
                Dim i As Integer
                Do While i < tab.Rows.Count
                    If Val(tab.Rows(i).Item(lie只一列).ToString) <> 0 Then
                        tab.Rows(i).Delete()
                    Else
                        i = i + 1
                    End If
                Loop
            Else
                Dim j As Integer
                For j = 0 To tab.Rows.Count - 1
                    If Val(tab.Rows(j).Item(lie只一列).ToString) <> 0 Then
                        tab.Rows(j).Delete()
                    End If
                Next
            End If
            tab.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Stacks two tables into a new String table whose columns are NewTabLie. tab1's tab1lie
    ''' columns go to the DuiYing1 names and tab2's tab2lie columns to the Duiying2 names, by
    ''' position. For example, tab1lie "bh" with DuiYing1 "code" copies bh into code for each tab1
    ''' row, and tab2's rows follow. Every target name must be in NewTabLie.
    ''' </summary>
    Public Function GetTwotab两表合一表(ByVal tab1 As DataTable, ByVal tab1lie As String, ByVal DuiYing1 As String, _
    ByVal tab2 As DataTable, ByVal tab2lie As String, ByVal Duiying2 As String, ByVal NewTabLie As String) As DataTable
        Dim newtab As New DataTable
        newtab = GetNewDateTableStrOrDouble新表(NewTabLie, "")
        Dim zs, i As Integer, slie(), DuiY() As String
        '-----------------------------------------
        If tab1.Rows.Count > 0 Then
            zs = ts.ZuShu(tab1lie)
            ReDim slie(zs), DuiY(zs)
            For i = 1 To zs
                slie(i) = ts.QuShu(tab1lie, i)
                DuiY(i) = ts.QuShu(DuiYing1, i)
            Next
            Dim j As Integer
            Dim dr As DataRow
            For j = 0 To tab1.Rows.Count - 1
                dr = Nothing
                dr = newtab.NewRow
                For i = 1 To zs
                    dr.Item(DuiY(i)) = tab1.Rows(j).Item(slie(i))
                Next
                newtab.Rows.Add(dr)
            Next
        End If
        If tab2.Rows.Count > 0 Then
            Dim slie2(), DuiY2() As String
            zs = ts.ZuShu(tab2lie)
            ReDim slie2(zs), DuiY2(zs)
            For i = 1 To zs
                slie2(i) = ts.QuShu(tab2lie, i)
                DuiY2(i) = ts.QuShu(Duiying2, i)
            Next
            Dim j As Integer
            Dim dr As DataRow
            For j = 0 To tab2.Rows.Count - 1
                dr = Nothing
                dr = newtab.NewRow
                For i = 1 To zs
                    dr.Item(DuiY2(i)) = tab2.Rows(j).Item(slie2(i))
                Next
                newtab.Rows.Add(dr)
            Next
        End If
        Return newtab
    End Function

    ''' <summary>
    ''' Packs a table and its column lists into a LianJieBiao联接表结构 for LJ_OUTERJoin联接. When an alias
    ''' list is given, it names the text columns first and the numeric columns after.
    ''' </summary>
    Public Function SetLianJie联接表(ByVal tab As DataTable, ByVal LianJieCol联接列 As String, ByVal SelectCol返回文本列 As String, ByVal SelectCol返回数值列 As String, _
        Optional ByVal SelectAsCol返回列别名 As String = "") As LianJieBiao联接表结构
        SetLianJie联接表.tab = tab
        SetLianJie联接表.LianJieCol联接列 = LianJieCol联接列
        SetLianJie联接表.SelectCol返回文本列 = SelectCol返回文本列
        SetLianJie联接表.SelectCol返回数值列 = SelectCol返回数值列
        SetLianJie联接表.SelectAsCol返回列别名 = SelectAsCol返回列别名
    End Function
    '取消表中不存在的列名
    Public Function Del表中没有的列对字符删除(ByVal tab As DataTable, ByVal Text As String) As String
        ' Returns the names in Text that exist as columns of tab, in Text's order; "a,x,b" against
        ' columns a and b gives "a,b". Matching is exact and case-sensitive. An empty Text or a
        ' Nothing tab returns "".
        Del表中没有的列对字符删除 = ""
        If Text <> "" Then
            If tab Is Nothing = False Then
                Dim zusu, i, j As Integer, lie2 As String
                zusu = ts.ZuShu(Text)
                For i = 1 To zusu
                    lie2 = ""
                    lie2 = ts.QuShu(Text, i)
                    For j = 0 To tab.Columns.Count - 1
                        If lie2 = tab.Columns(j).ColumnName Then
                            If Del表中没有的列对字符删除 = "" Then
                                Del表中没有的列对字符删除 = lie2
                            Else
                                Del表中没有的列对字符删除 = Del表中没有的列对字符删除 & "," & lie2
                            End If
                            Exit For
                        End If
                    Next
                Next
            End If
        End If

    End Function
    ''' <summary>
    ''' Adds tab2's tab2追加列 columns to Tab1 by matching Tab1's tab1连接列 against tab2's tab2连接列, and
    ''' returns Tab1 itself with the new String columns. The new columns take the names in tab2追加列别名
    ''' when given. A helper table holding only Tab1's keys is left-joined to tab2 with
    ''' LJ_OUTERJoin联接, whose result keeps Tab1's row order, so row i of the join is copied into row
    ''' i of Tab1. An empty name list returns Tab1 unchanged.
    ''' </summary>
    Public Function zuo左连接追加列(ByVal Tab1 As DataTable, ByVal tab1连接列 As String, _
ByVal tab2 As DataTable, ByVal tab2连接列 As String, ByVal tab2追加列 As String, _
ByVal tab2追加列别名 As String) As DataTable
        Dim lieziduan As String = ""
        lieziduan = tab2追加列别名
        If tab2追加列别名 = "" Then lieziduan = tab2追加列
        Dim winlzu As Integer
        Dim lzzz() As String
        winlzu = ts.ZuShu(lieziduan)
        ' winlzu is computed before this check; with an empty name list nothing below runs.
        If lieziduan = "" Then Return Tab1
        Dim ztab As New DataTable
        ztab = GetNewDateTableStrOrDouble新表("#bhlie,#zhi", "")
        Dim i As Integer
        If Tab1.Rows.Count > 0 Then
            For i = 0 To Tab1.Rows.Count - 1
                Dim dr As DataRow
                dr = ztab.NewRow
                dr.Item("#bhlie") = Tab1.Rows(i).Item(tab1连接列)
                ztab.Rows.Add(dr)
            Next
        End If
        Dim tab2shuju, tab2xin As New LianJieBiao联接表结构
        Dim newzuolian As DataTable
        tab2shuju.tab = ztab
        tab2shuju.LianJieCol联接列 = "#bhlie"
        tab2shuju.SelectCol返回文本列 = "#zhi"
        tab2xin.tab = tab2
        tab2xin.LianJieCol联接列 = tab2连接列
        tab2xin.SelectCol返回文本列 = tab2追加列
        tab2xin.SelectAsCol返回列别名 = tab2追加列别名
        newzuolian = LJ_OUTERJoin联接(tab2shuju, tab2xin, 连接方式.左联接)
        ReDim lzzz(winlzu)
        Dim z As Integer
        For z = 1 To winlzu
            lzzz(z) = ts.QuShu(lieziduan, z)
        Next
        '放到tab1
        Dim jishu, j As Integer
        For jishu = 1 To winlzu
            Tab1.Columns.Add(lzzz(jishu), Type.GetType("System.String"))
        Next
        If Tab1.Rows.Count > 0 Then
            For i = 0 To Tab1.Rows.Count - 1
                For j = 1 To winlzu
                    ' The row-by-row copy relies on the join returning exactly one row per helper
                    ' row, in input order through PaiXuCol.
                    Tab1.Rows(i).Item(lzzz(j)) = newzuolian.Rows(i).Item(lzzz(j))
                Next
            Next
        End If
        zuo左连接追加列 = Tab1


    End Function
    ''' <summary>
    ''' Left-joins Gettab2 onto Gettab1 by their join columns, swapping the two for y右. The new
    ''' table has tab1's join column, tab1's text then numeric columns, and tab2's text then numeric
    ''' columns, renamed by aliases. It also gets PaiXuCol with each tab1 row's index and czLie
    ''' marking tab1 rows "a" and tab2 rows "b". All rows are sorted by key, with "a" before "b",
    ''' and q全 returns that sorted union. Otherwise each run of "a" rows takes the values of the
    ''' first "b" row with the same key, the "b" rows are dropped, and sorting by PaiXuCol restores
    ''' tab1's order.
    ''' </summary>
    Public Function LJ_OUTERJoin联接(ByVal Gettab1 As LianJieBiao联接表结构, ByVal Gettab2 As LianJieBiao联接表结构, _
    Optional ByVal fanshi As 连接方式 = 连接方式.左联接) As DataTable
        Dim tab1, tab2 As New LianJieBiao联接表结构
        If fanshi = 连接方式.y右 Then '颠到一下最简单
            tab1 = Gettab2 : tab2 = Gettab1
        Else
            tab1 = Gettab1 : tab2 = Gettab2
        End If
        Dim slz1, slz2, alllz, slz12, slz22, gettypes As String, zj, zi, tags1, tags2, tags3 As Integer
        Dim sgetx(), sputx() As String
        slz1 = "" : slz2 = ""
        slz12 = "" : slz22 = ""
        alllz = tab1.LianJieCol联接列
        ' gettypes is built in step with the column names: String for the join column and text
        ' columns, Double for numeric ones, giving one type per column.
        gettypes = "System.String"
        If tab1.SelectCol返回文本列 <> "" Then
            slz1 = tab1.SelectCol返回文本列
            alllz = alllz & "," & tab1.SelectCol返回文本列
            zi = ts.ZuShu(tab1.SelectCol返回文本列)
            For zj = 1 To zi
                gettypes = gettypes & ",System.String"
            Next
        End If
        If tab1.SelectCol返回数值列 <> "" Then
            If slz1 = "" Then
                slz1 = tab1.SelectCol返回数值列
            Else
                slz1 = slz1 & "," & tab1.SelectCol返回数值列
            End If
            alllz = alllz & "," & tab1.SelectCol返回数值列
            zi = ts.ZuShu(tab1.SelectCol返回数值列)
            For zj = 1 To zi
                gettypes = gettypes & ",System.Double"
            Next
        End If
        If tab2.SelectCol返回文本列 <> "" Then
            slz2 = tab2.SelectCol返回文本列
            alllz = alllz & "," & tab2.SelectCol返回文本列
            zi = ts.ZuShu(tab2.SelectCol返回文本列)
            For zj = 1 To zi
                gettypes = gettypes & ",System.String"
            Next
        End If
        If tab2.SelectCol返回数值列 <> "" Then
            If slz2 = "" Then
                slz2 = tab2.SelectCol返回数值列
            Else
                slz2 = slz2 & "," & tab2.SelectCol返回数值列
            End If
            alllz = alllz & "," & tab2.SelectCol返回数值列
            zi = ts.ZuShu(tab2.SelectCol返回数值列)
            For zj = 1 To zi
                gettypes = gettypes & ",System.Double"
            Next
        End If
        '2）创建空的datatab
        slz12 = GetNewText(slz1, tab1.SelectAsCol返回列别名)
        slz22 = GetNewText(slz2, tab2.SelectAsCol返回列别名)
        Dim zhongduan As String
        If slz12 <> "" Then
            zhongduan = slz12
            If slz22 <> "" Then zhongduan = zhongduan & "," & slz22
        Else
            zhongduan = slz22
        End If
        If zhongduan <> "" Then
            alllz = tab1.LianJieCol联接列 & "," & zhongduan
        Else
            alllz = tab1.LianJieCol联接列
        End If
        ' PaiXuCol (Double) records tab1's row order, and czLie records which table a row came
        ' from.
        alllz = alllz & "," & "PaiXuCol,czLie"
        gettypes = gettypes & ",System.Double" & "," & "System.String"
        Dim newTAB As New DataTable
        newTAB = Get生成datatab(alllz, gettypes)
        '按连接类型添加行到新表，
        If tab1.tab.Rows.Count > 0 Then
            tags1 = ts.ZuShu(slz1)
            If slz1 <> "" Then
                ReDim sgetx(tags1)
                For zj = 1 To tags1
                    sgetx(zj) = ts.QuShu(slz1, zj)
                Next
            End If
            tags2 = ts.ZuShu(slz12)
            If slz12 <> "" Then
                ReDim sputx(tags2)
                For zj = 1 To tags2
                    sputx(zj) = ts.QuShu(slz12, zj)
                Next
            End If
            Dim i As Integer
            For i = 0 To tab1.tab.Rows.Count - 1
                Dim dr As DataRow
                dr = newTAB.NewRow
                '    1)保存第一个表的数据
                dr.Item(tab1.LianJieCol联接列) = tab1.tab.Rows(i).Item(tab1.LianJieCol联接列)
                '   2)保存第一个表，文本，
                If slz1 <> "" Then
                    ' Source names in sgetx pair with output names in sputx by position, covering
                    ' text columns first, then numeric ones.
                    For tags3 = 1 To tags2
                        dr.Item(sputx(tags3)) = tab1.tab.Rows(i).Item(sgetx(tags3))
                    Next
                End If
                dr.Item("PaiXuCol") = i
                dr.Item("czLie") = "a"
                newTAB.Rows.Add(dr)
            Next
        Else

        End If
        '---------------------------------------------------------------------
        If tab2.tab Is Nothing = False Then
            If tab2.tab.Rows.Count > 0 Then
                Dim tagss1 As Integer, tagss2 As Integer, tagss3 As Integer
                tagss1 = ts.ZuShu(slz2)
                If slz2 <> "" Then
                    ReDim sgetx(tagss1)
                    For zj = 1 To tagss1
                        sgetx(zj) = ts.QuShu(slz2, zj)
                    Next
                End If

                tagss2 = ts.ZuShu(slz22)
                ' tab2 rows are added only when tab2 has columns to return; without them the join
                ' just reproduces tab1's rows.
                If slz22 <> "" Then
                    ReDim sputx(tagss2)
                    For tags3 = 1 To tagss2
                        sputx(tags3) = ts.QuShu(slz22, tags3)
                    Next
                    For tagss1 = 0 To tab2.tab.Rows.Count - 1
                        Dim dr As DataRow
                        dr = newTAB.NewRow
                        dr.Item(tab1.LianJieCol联接列) = tab2.tab.Rows(tagss1).Item(tab2.LianJieCol联接列)
                        If slz2 <> "" Then
                            For tagss3 = 1 To tagss2
                                dr.Item(sputx(tagss3)) = tab2.tab.Rows(tagss1).Item(sgetx(tagss3))
                            Next
                        End If
                        dr.Item("czLie") = "b"
                        newTAB.Rows.Add(dr)
                    Next
                End If
            End If
        End If
        '----------------------------------------------------
        If newTAB.Rows.Count > 0 Then
            Dim retab, FH返回 As New DataTable
            ' Sorting by key then czLie puts every tab1 row of a key before that key's tab2 rows,
            ' which the pass below relies on.
            retab = ToDataTabDesc(newTAB, tab1.LianJieCol联接列 & "," & "czLie", "ASC")
            If fanshi = 连接方式.q全 Then
                Return retab
            ElseIf fanshi <> 连接方式.q全 Then
                '将第二条件的相同者共用一个
                Dim tabsu, ss2 As Integer, sputx2() As String
                tabsu = retab.Rows.Count : ss2 = ts.ZuShu(slz22)
                If slz22 <> "" Then
                    ReDim sputx2(ss2)
                    For zj = 1 To ss2
                        sputx2(zj) = ts.QuShu(slz22, zj)
                    Next
                End If
                Dim tishadengyu, nowbh As String
                tishadengyu = "" : nowbh = "" : Dim Key_jihao1 As Integer, key_jihao2 As Integer
                Dim zzz, zibiaoz As Integer
                '--fen第二个表的相同的行的3种状况
                For tags1 = 0 To tabsu - 1
                    ' tishadengyu holds the current key, in lower case, only while a run of tab1
                    ' rows is open. A key whose first row comes from tab2 clears it, so unmatched
                    ' tab2 rows are skipped.
                    If retab.Rows(tags1).Item(tab1.LianJieCol联接列).ToString.ToLower <> tishadengyu Then
                        If retab.Rows(tags1).Item("czLie").ToString = "a" Then
                            Key_jihao1 = tags1 : key_jihao2 = 0
                            tishadengyu = retab.Rows(tags1).Item(tab1.LianJieCol联接列).ToString.ToLower
                        Else
                            tishadengyu = ""
                        End If
                    End If
                    If retab.Rows(tags1).Item(tab1.LianJieCol联接列).ToString.ToLower = tishadengyu Then
                        If retab.Rows(tags1).Item("czLie").ToString = "a" Then
                            key_jihao2 = key_jihao2 + 1
                        Else
                            ' Key_jihao1 is the run's first row and key_jihao2 counts its "a"
                            ' rows, so the loop writes rows Key_jihao1 through Key_jihao1 +
                            ' key_jihao2, the last being this "b" row itself. For example, a, a, b
                            ' at rows 0 to 2 write rows 0, 1 and 2. Clearing tishadengyu
                            ' afterwards makes later "b" rows with the same key be ignored.
                            For zzz = 0 To key_jihao2
                                For zibiaoz = 1 To ss2
                                    retab.Rows(zzz + Key_jihao1).Item(sputx2(zibiaoz)) = retab.Rows(tags1).Item(sputx2(zibiaoz))
                                Next
                            Next
                            tishadengyu = ""
                        End If

                    End If

                Next

                Dim x As Integer
                ' Removing the tab2 rows leaves exactly the tab1 rows, which the PaiXuCol sort
                ' then returns to input order.
                Do While retab.Rows.Count > x
                    If retab.Rows(x).Item("czLie").ToString = "b" Then
                        retab.Rows(x).Delete() '然后删除b表的结果，
                    Else
                        x += 1
                    End If
                Loop
                retab.AcceptChanges() : FH返回 = ToDataTabDesc(retab, "PaiXuCol", "ASC")
                Return FH返回
            End If
        Else
            Return newTAB
        End If

    End Function
    ''' <summary>
    ''' Builds the output name list for T1. At each position it uses the item of t2 when ts.QuShu
    ''' gives a non-empty text, and T1's name otherwise. Example: T1 "a,b" with an alias "x" at
    ''' position 1 only gives "x,b". It is declared without a return type, so it returns Object.
    ''' </summary>
    Private Function GetNewText(ByVal T1 As String, ByVal t2 As String)
        Dim ZSu, i As Integer


        ZSu = ts.ZuShu(T1)
        GetNewText = ""
        For i = 1 To ZSu
            If ts.QuShu(t2, i) <> "" Then
                If GetNewText <> "" Then
                    GetNewText = GetNewText & "," & ts.QuShu(t2, i)
                Else
                    GetNewText = ts.QuShu(t2, i)
                End If
            Else
                If GetNewText <> "" Then
                    GetNewText = GetNewText & "," & ts.QuShu(T1, i)
                Else
                    GetNewText = ts.QuShu(T1, i)
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Makes a two-column String table with one row per item of text: col1 and col2 get what
    ''' ts.GetGangText树杠 returns for 树杠前 and 树杠后 of that item. Empty text returns Nothing.
    ''' </summary>
    Public Function GetTextToTab杠及逗号文本(ByVal text As String) As DataTable
        If text <> "" Then
            Dim ytext As String
            Dim tab As New DataTable, i, Zs As Integer
            tab = GetNewDateTableStrOrDouble新表("col1,col2", "")
            Zs = ts.ZuShu(text)
            For i = 1 To Zs
                Dim dr As DataRow
                dr = tab.NewRow
                ytext = ts.QuShu(text, i)
                dr(0) = ts.GetGangText树杠(ytext, TextSet.TextSet.Gang树杠前后.树杠前)
                dr(1) = ts.GetGangText树杠(ytext, TextSet.TextSet.Gang树杠前后.树杠后)
                tab.Rows.Add(dr)
            Next
            Return tab
        Else

        End If
    End Function
    ''' <summary>
    ''' Builds an empty table from parallel lists: the i-th name of lie gets the type named by the
    ''' i-th item of types, as in ("bh,je", "System.String,System.Double"). The type names must be
    ''' full names that Type.GetType resolves. An empty lie returns Nothing.
    ''' </summary>
    Public Function Get生成datatab(ByVal lie As String, ByVal types As String) As DataTable
        Dim Zs As Integer
        Zs = ts.ZuShu(lie)
        If Zs > 0 Then
            Dim tab As New DataTable, i As Integer
            For i = 1 To Zs
                Dim sdz As DataColumn
                '建立datacolum对象
                sdz = New DataColumn
                sdz.DataType = Type.GetType(ts.QuShu(types, i))
                '将这个对象连接在与你所建立的column的名字，
                sdz.ColumnName = ts.QuShu(lie, i)
                tab.Columns.Add(sdz)
            Next
            Return tab
        Else

        End If
    End Function
    ''' <summary>
    ''' Looks up each item of text in tab. The items become rows of col1, with empty items as null
    ''' rows, which are left-joined to tab on bhlie to fetch the GetLie columns while keeping the
    ''' items' order. When GetLie names a single column, it is returned as col2. The result also
    ''' carries LJ_OUTERJoin联接's PaiXuCol and czLie columns. Empty text returns Nothing.
    ''' </summary>
    Public Function TStoTab字符串联(ByVal text As String, ByVal tab As DataTable, _
    ByVal bhlie As String, ByVal GetLie As String) As DataTable
        Dim newtab As New DataTable
        If text <> "" Then
            Dim Zs, i As Integer
            Zs = ts.ZuShu(text)
            Dim R_tab As New DataTable
            R_tab = GetNewDateTableStrOrDouble新表("col1", "")
            For i = 1 To Zs
                Dim dr As DataRow, gtext As String
                dr = R_tab.NewRow
                gtext = ts.QuShu(text, i)
                If gtext <> "" Then dr(0) = gtext
                R_tab.Rows.Add(dr)
            Next
            Dim lianjie1 As LianJieBiao联接表结构
            Dim lianjie2 As LianJieBiao联接表结构
            lianjie1.tab = R_tab
            lianjie1.LianJieCol联接列 = "col1"
            lianjie2.tab = tab
            lianjie2.LianJieCol联接列 = bhlie
            lianjie2.SelectCol返回文本列 = GetLie
            If ts.ZuShu(GetLie) = 1 Then lianjie2.SelectAsCol返回列别名 = "col2"
            '----------
            Dim newtab_LJ As DataTable
            newtab_LJ = LJ_OUTERJoin联接(lianjie1, lianjie2, 连接方式.左联接)
            Return newtab_LJ
        Else
        End If
    End Function


    ''' <summary>
    ''' Code-rule pair held in g设置.bm编码规.
    ''' </summary>
    Public Structure bh编码规则
        Public zt主体 As String
        Public bm部门 As String
    End Structure

    Public Structure YongHu用户个性化
        Public g_baobiao子表显示数量 As Integer
        Public BiaoBiao子表打开时的执行方法 As String
        Public g_dengLuJieMian打开时的界面 As String
    End Structure
    ''' <summary>
    ''' Several names share the value 0 (标准版, 免费版, ban免费版, 未验证试用版), so they compare equal, and
    ''' converting 0 back to a name cannot tell them apart.
    ''' </summary>
    Public Enum BanBen版本说明
        标准版 = 0
        试用版 = 1
        银牌版 = 2
        金牌版 = 3
        无限制版 = 4
        免费版 = 0
        ban免费版 = 0
        未验证试用版 = 0
        dingzhi定制开发 = 5
        jh要激活日期 = 6
    End Enum
    ''' <summary>
    ''' Settings record copied as a whole between gShezhi公设置 and G_Shezhi. Being a Structure,
    ''' assignment copies its fields, but the DataTable field bmtab编码规则表 still refers to the same
    ''' table.
    ''' </summary>
    Public Structure g设置
        Public moren默认账套 As String
        Public G_yonghu As String
        Public cs测试 As String
        Public G_zhangTao As String
        Public G_zhangTaoName As String
        Public G_YongHuName As String
        Public G_nian As String
        Public G_Yue As String
        Public G_ri As String
        Public G_BanBen As String
        Public G_ZhuTi As String
        Public G_ZhuTiName As String
        Public G_ZhuTiAllName As String
        Public bm编码规 As bh编码规则
        Public bmtab编码规则表 As DataTable
        Public g_YongHu权限 As String
        Public g_GeXing用户个性化 As YongHu用户个性化

        Public BaoBiaoShuJuHao As String
        Public G_wangLuoBaoBiao报表规则设置 As String
        Public G_GongGongOrKaifa As String
        Public G_bb版本ForGongGong As BanBen版本说明
    End Structure
    Public gShezhi公设置 As g设置
    ''' <summary>
    ''' Copies the shared G_Shezhi into this instance; later changes here stay local until
    ''' SetG_Shezhi赋值设置 copies them back.
    ''' </summary>
    Public Sub GetG_SheZhi得到设置()
        gShezhi公设置 = G_Shezhi

    End Sub
    ''' <summary>
    ''' Publishes this instance's settings to G_Shezhi, replacing the whole shared structure.
    ''' </summary>
    Public Sub SetG_Shezhi赋值设置()
        G_Shezhi = gShezhi公设置

    End Sub
    ''' <summary>
    ''' Follows the same copy-in, copy-out pattern as the settings, with G_TY保存 as the shared store.
    ''' The DataTables inside are shared by reference, not duplicated.
    ''' </summary>
    Public G_TongYong通用表 As g_ty通用规则
    Public Structure g_ty通用规则

        Public gxm项目明细维护 As DataTable
        Public gSB设备卡片分类 As DataTable
        Public gSB设备卡片字段名称 As DataTable
        Public gSJ所有对应数据 As DataTable

    End Structure
    Public Sub SetG_TongYong赋值通用表()
        G_TY保存 = G_TongYong通用表
    End Sub

    Public Sub GetG_TongYong得到通用表()
        G_TongYong通用表 = G_TY保存
    End Sub
    ''' <summary>
    ''' Describes one table of a SQL join for GetlianJieSQL: its name, alias, returned columns and
    ''' their aliases, its join column, the column the next table joins to (Clj次连接列), and an extra
    ''' condition.
    ''' </summary>
    Public Structure Lj_数据库连接结构
        Public TabName表名 As String
        Public TabbName表别名 As String
        Public FH返回的列 As String
        Public FHb返回的列别名 As String
        Public Lj连接列 As String
        Public Clj次连接列 As String
        Public tj条件 As String
    End Structure

    ''' <summary>
    ''' Input to LJ_OUTERJoin联接: the table, its key column, the numeric and text columns to return,
    ''' and optional output aliases listed text first, then numeric.
    ''' </summary>
    Public Structure LianJieBiao联接表结构
        Public tab As DataTable
        Public LianJieCol联接列 As String
        Public SelectCol返回数值列 As String
        Public SelectCol返回文本列 As String
        Public SelectAsCol返回列别名 As String

    End Structure
    ''' <summary>
    ''' 左联接 keeps the first table's rows; y右 swaps the tables and then does the same; q全 returns
    ''' both tables' rows sorted by key.
    ''' </summary>
    Public Enum 连接方式
        左联接 = 0
        y右 = 1
        q全 = 2
    End Enum
    ''' <summary>
    ''' Builds a SELECT that chains up to four tables with left outer joins. LJ1 joins lj2 on their
    ''' Lj连接列, lj3 joins lj2's Clj次连接列 (which defaults to lj2's join column), and lj4 joins lj3 the
    ''' same way. Returned columns are alias-qualified, with optional "as" names, and each table's
    ''' tj条件 goes into its ON clause with the alias prefixed. lj3 and lj4 are skipped when their
    ''' table name is empty. Example: LJ1 edit e returning name, lj2 ztedit z, key name gives
    ''' "select e.name  from edit e left outer join ztedit z on e.name = z.name".
    ''' </summary>
    Public Function GetlianJieSQL(ByVal LJ1 As Lj_数据库连接结构, _
    ByVal lj2 As Lj_数据库连接结构, ByVal lj3 As Lj_数据库连接结构, _
    ByVal lj4 As Lj_数据库连接结构, Optional ByVal whereText As String = "") As String

        GetlianJieSQL = "select "
        ' An empty alias falls back to the table name, so columns are then qualified by the table
        ' name itself.
        If LJ1.TabbName表别名 = "" Then LJ1.TabbName表别名 = LJ1.TabName表名
        If lj2.TabbName表别名 = "" Then lj2.TabbName表别名 = lj2.TabName表名
        If lj3.TabbName表别名 = "" Then lj3.TabbName表别名 = lj3.TabName表名
        If lj4.TabbName表别名 = "" Then lj4.TabbName表别名 = lj4.TabName表名
        '-----------------------------------------------------------------
        Dim bl As Boolean, zi, z As Integer
        bl = False
        If Trim(LJ1.FH返回的列) <> "" Then
            zi = ts.ZuShu(LJ1.FH返回的列)
            For z = 1 To zi
                GetlianJieSQL = GetlianJieSQL & LJ1.TabbName表别名 & "." & ts.QuShu(LJ1.FH返回的列, z)
                If LJ1.FHb返回的列别名 <> "" Then
                    GetlianJieSQL = GetlianJieSQL & " as " & ts.QuShu(LJ1.FHb返回的列别名, z)
                End If
                If z < zi Then
                    GetlianJieSQL = GetlianJieSQL & ","
                Else
                    GetlianJieSQL = GetlianJieSQL & " "
                End If
            Next
            bl = True
        End If
        If Trim(lj2.FH返回的列) <> "" Then
            zi = ts.ZuShu(lj2.FH返回的列)
            ' bl records that a column is already listed, so the next table's columns start with a
            ' comma.
            If bl = True Then GetlianJieSQL = GetlianJieSQL & ","
            For z = 1 To zi
                GetlianJieSQL = GetlianJieSQL & lj2.TabbName表别名 & "." & ts.QuShu(lj2.FH返回的列, z)
                If lj2.FHb返回的列别名 <> "" Then
                    GetlianJieSQL = GetlianJieSQL & " as " & ts.QuShu(lj2.FHb返回的列别名, z)
                End If
                If z < zi Then
                    GetlianJieSQL = GetlianJieSQL & ","
                Else
                    GetlianJieSQL = GetlianJieSQL & " "
                End If
            Next
            bl = True
        End If
        If Trim(lj3.FH返回的列) <> "" Then
            zi = ts.ZuShu(lj3.FH返回的列)
            If bl = True Then GetlianJieSQL = GetlianJieSQL & ","
            For z = 1 To zi
                GetlianJieSQL = GetlianJieSQL & lj3.TabbName表别名 & "." & ts.QuShu(lj3.FH返回的列, z)
                If lj3.FHb返回的列别名 <> "" Then
                    GetlianJieSQL = GetlianJieSQL & " as " & ts.QuShu(lj3.FHb返回的列别名, z)
                End If
                If z < zi Then
                    GetlianJieSQL = GetlianJieSQL & ","
                Else
                    GetlianJieSQL = GetlianJieSQL & " "
                End If
            Next
            bl = True
        End If
        If Trim(lj4.FH返回的列) <> "" Then
            zi = ts.ZuShu(lj4.FH返回的列)
            If bl = True Then GetlianJieSQL = GetlianJieSQL & ","
            For z = 1 To zi
                GetlianJieSQL = GetlianJieSQL & lj4.TabbName表别名 & "." & ts.QuShu(lj4.FH返回的列, z)
                If lj4.FHb返回的列别名 <> "" Then
                    GetlianJieSQL = GetlianJieSQL & " as " & ts.QuShu(lj4.FHb返回的列别名, z)
                End If
                If z < zi Then
                    GetlianJieSQL = GetlianJieSQL & ","
                Else
                    GetlianJieSQL = GetlianJieSQL & " "
                End If
            Next
        End If
        GetlianJieSQL = GetlianJieSQL & " from " & LJ1.TabName表名 & " " & LJ1.TabbName表别名 & " left outer join " & lj2.TabName表名 & " " & _
                                                 lj2.TabbName表别名 & " on " & LJ1.TabbName表别名 & "." & LJ1.Lj连接列 & " = " & _
                                                 lj2.TabbName表别名 & "." & lj2.Lj连接列
        If LJ1.tj条件 <> "" Then GetlianJieSQL = GetlianJieSQL & " and " & 为数据库连接时的条件增加别名(LJ1.tj条件, LJ1.TabbName表别名)
        If lj2.tj条件 <> "" Then GetlianJieSQL = GetlianJieSQL & " and " & 为数据库连接时的条件增加别名(lj2.tj条件, lj2.TabbName表别名)
        If lj3.TabName表名 <> "" Then
            GetlianJieSQL = GetlianJieSQL & "  left outer join " & lj3.TabName表名 & " " & lj3.TabbName表别名 & " on "
            If lj2.Clj次连接列 = "" Then lj2.Clj次连接列 = lj2.Lj连接列
            GetlianJieSQL = GetlianJieSQL & lj2.TabbName表别名 & "." & lj2.Clj次连接列 & " = " & _
          lj3.TabbName表别名 & "." & lj3.Lj连接列

            If lj3.tj条件 <> "" Then GetlianJieSQL = GetlianJieSQL & " and " & 为数据库连接时的条件增加别名(lj3.tj条件, lj3.TabbName表别名)
        End If
        If lj4.TabName表名 <> "" Then
            GetlianJieSQL = GetlianJieSQL & "  left outer join " & lj4.TabName表名 & " " & lj4.TabbName表别名 & " on "
            If lj3.Clj次连接列 = "" Then lj3.Clj次连接列 = lj3.Lj连接列
            GetlianJieSQL = GetlianJieSQL & lj3.TabbName表别名 & "." & lj3.Clj次连接列 & " = " & _
          lj4.TabbName表别名 & "." & lj4.Lj连接列
            If lj4.tj条件 <> "" Then GetlianJieSQL = GetlianJieSQL & " and " & 为数据库连接时的条件增加别名(lj4.tj条件, lj4.TabbName表别名)
        End If
        If whereText = "" Then
            Return GetlianJieSQL
        Else
            ' A whereText containing "=" gets " where " put in front; any other text is appended
            ' as given, so it must supply its own leading space and keyword.
            If InStr(whereText, "=") > 0 Then
                Return GetlianJieSQL & " where " & whereText
            Else
                Return GetlianJieSQL & whereText
            End If
        End If
    End Function
    ''' <summary>
    ''' Prefixes each condition part with the alias: y原条件 is divided by the ls splitter built with "
    ''' and " and then reassembled. For example, "a=1 and b=2" with alias "t" gives "t.a=1 and
    ''' t.b=2". Empty input gives "".
    ''' </summary>
    Private Function 为数据库连接时的条件增加别名(ByVal y原条件 As String, ByVal b表别名 As String) As String
        Dim ls As New TextSet.ZhiFu任意字符分段(" and ")
        Dim ss, i As Integer
        Dim retext As String = ""
        If y原条件 = "" Then
            retext = ""
        Else
            ss = ls.ZuShu(y原条件)
            Dim text As String = ""
            For i = 1 To ss
                If text = "" Then
                    text = Trim(b表别名) & "." & Trim(ls.QuShu(y原条件, i))
                Else
                    text = text & " and " & Trim(b表别名) & "." & Trim(ls.QuShu(y原条件, i))
                End If
            Next
            retext = text
        End If
        Return retext

    End Function
End Class
