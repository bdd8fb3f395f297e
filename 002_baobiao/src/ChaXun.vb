' Builds report results by reading stored cell records (row, col, text, tiaoJian) from a
' template's data table and writing them into a FlexCell grid opened on that template. It also
' reads and writes saved query settings in BaoBiaoChaXun through bty. GetHuiZongTab汇总 is the entry
' point: it calls GetSql to get the query, which may show a selection dialog and returns an empty
' string on cancel or bad input. It then either writes the grouped values back into the template's
' own cells, or appends one row per condition, with label columns, optional removal of empty rows,
' and subtotal and total rows. Every member that uses bty first resets bty.Col to the current
' template and zhangTao. Progress is reported through the BiLi计算比例 event.
Imports gl
Imports TextSet
Imports SetGrid
Imports FlexCell
Imports TongYong

Public Class ChaXun

    ''' <summary>
    ''' Raised with a status text at each stage of GetHuiZongTab汇总, so a caller can show progress
    ''' while the grid is not redrawing.
    ''' </summary>
    Public Event BiLi计算比例(ByVal blshu As String)

    ''' <summary>
    ''' Chooses how GetSql builds the query. t条件选择 returns only a WHERE clause, which the caller
    ''' puts after a select on the template's data table. z子表选择 returns complete SELECT statements
    ''' joined with UNION.
    ''' </summary>
    Public Enum chaxue方法
        t条件选择
        z子表选择
    End Enum

    ''' <summary>
    ''' jh汇总汇总 writes grouped values into the template cells at their stored row and col. zj追加汇总
    ''' appends one grid row per condition below a fixed header row.
    ''' </summary>
    Public Enum fangfa汇总
        jh汇总汇总
        zj追加汇总
    End Enum

#Region "查询默认条件"
    ''' <summary>
    ''' Returns every saved query for the template within the current zhangtao. Both values are
    ''' quote-escaped before they are put into the SQL.
    ''' </summary>
    Public Function GetTabForMoBan查询名称(ByVal MobanBid As String) As DataTable
        Return gllei.GetDataTable("select * from BaoBiaoChaXun where zhangtao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "' and mobanbid ='" + SqlWenBen(MobanBid) + "'")
    End Function

    ''' <summary>
    ''' Default indexed property that reads or writes one column of a saved query row. bty.Col is
    ''' set first so that GetRowForBid and edit only see rows of this template and zhangTao. Get
    ''' returns "" when cxBid is empty or no row matches.
    ''' </summary>
    Default Public Property rwSetGet(ByVal cxBid As String, ByVal Col As String, ByVal MoBanBid As String) As String
        Get
            bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
            Dim cstring As String = ""

            If cxBid <> "" Then
                Dim rr As DataRow
                rr = bty.GetRowForBid(cxBid)
                If Not rr Is Nothing Then

                    cstring = rr(Col)
                Else
                End If
            Else

            End If
            Return cstring
        End Get
        Set(ByVal Value As String)
            bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
            If cxBid <> "" Then
                ' bty.edit returns "" on success, the same convention edit below relies on. The
                ' column is written and saved only in that case, and the result of update is not
                ' passed back.
                If bty.edit(cxBid) = "" Then

                    bty.GBRow(Col) = Value
                    bty.update()
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Supplies the current zhangTao and user (G_zhangTao, G_yonghu) and the data-access helpers
    ''' used by every query in this class.
    ''' </summary>
    Private gllei As New gl.gl(True)
    Private bgset As New SetGrid.SetGrid
    Private bMoBan As New MoBanAndZiBiao

    ''' <summary>
    ''' Shared by all members. Its Col filter stays set between calls, so each member that uses it
    ''' sets Col again before any other bty call.
    ''' </summary>
    Public bty As New TongYongData("报表查询")

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, ab'c
    ''' becomes ab''c.
    ''' </summary>
    Private Shared Function SqlWenBen(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Picks the default 汇总 query for a template: the first row whose gudingrow is "1", otherwise
    ''' the first row returned. The result is "" when the template bid is empty or there are no
    ''' rows. For example, with gudingrow values 0, 1, 1 the second row's bid is returned.
    ''' </summary>
    Public Function GetMoRen默认汇总查询bid(ByVal MoBan模板bid As String) As String
        Dim sjj As New DataTable
        GetMoRen默认汇总查询bid = ""
        If MoBan模板bid <> "" Then
            sjj = gllei.GetDataTable("select * from BaoBiaoChaXun where zhangtao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "' and mobanbid='" + SqlWenBen(MoBan模板bid) + "' and lei='汇总'")
            If sjj.Rows.Count > 0 Then

                For i = 0 To sjj.Rows.Count - 1
                    If sjj.Rows(i)("gudingrow").ToString = "1" Then
                        GetMoRen默认汇总查询bid = sjj.Rows(i)("bid").ToString
                        Exit Function
                    End If
                Next
                GetMoRen默认汇总查询bid = sjj.Rows(0)("bid").ToString
            Else
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' The order of steps is: check FanWei, find the template row, get the query from GetSql (which
    ''' may show a dialog), load the data, open the template into ShowGrid, then branch on FangFa.
    ''' If GetSql returns "", the sub exits before the grid is touched.
    ''' </summary>
    Public Sub GetHuiZongTab汇总(ByVal cxbid As String, ByVal MoBanBid As String, ByVal FanWei As String, ByVal FangFa As fangfa汇总, ByVal ShowGrid As FlexCell.Grid, Optional ByVal zj追加固定范围 As Integer = 1, Optional ByVal zj追加小计列 As String = "", Optional ByVal Chafangfa方法 As chaxue方法 = chaxue方法.t条件选择, Optional ByVal sf是否小计 As Boolean = True, Optional ByVal sf是否合并 As Boolean = True, Optional ByVal mr查询默认条件 As String = "", Optional ByVal zj追加时删空行 As Boolean = False, Optional ByVal zj追加时的空行判断范围 As String = "", Optional ByVal YY已有子表号 As String = "")
        If FanWei = "" Then MsgBox("没有指定汇总范围", MsgBoxStyle.Information, "提示") : Exit Sub
        Dim bb As DataTable

        Dim btt As String = GetBaoBiaoShuJuName(MoBanBid)
        Dim rr As DataRow = bMoBan.GetMoBanRow(MoBanBid)
        If rr Is Nothing Then
            MsgBox("没有找到要查询的模板", MsgBoxStyle.Information, "提示") : Exit Sub
        Else

        End If
        Dim Sqll As String = ""
        ' Sqll is filled ByRef. In t mode it lists the condition items left blank, separated by
        ' commas. In z mode it holds the template's tiaoJianxiangmu. In append mode its items
        ' become the inserted label columns.
        Dim strSql As String = GetSql(MoBanBid, FanWei, Chafangfa方法, Sqll, rr("tiaoJianxiangmu").ToString, mr查询默认条件, cxbid, FangFa, YY已有子表号)
        If strSql = "" Then Exit Sub
        RaiseEvent BiLi计算比例("正在读取数据")
        bb = New DataTable
        ' Only the condition mode needs the select built here, because the sub-table mode query
        ' already contains its FROM clause.
        If Chafangfa方法 = chaxue方法.t条件选择 Then
            bb = gllei.GetDataTable("select row,col,text,tiaoJian from " & btt & " where " & strSql)
        Else
            bb = gllei.GetDataTable(strSql)
        End If
        RaiseEvent BiLi计算比例("读取数据完成,找到模板文件")
        ' Drawing is turned off for the bulk cell writes. Every exit below turns AutoRedraw back
        ' on and refreshes: the empty result, the header-row error, the path with no subtotal
        ' columns, and the normal end.
        ShowGrid.AutoRedraw = False
        bMoBan.Open只打开模板(MoBanBid, ShowGrid)

        Select Case FangFa
            Case fangfa汇总.jh汇总汇总
                RaiseEvent BiLi计算比例("正在进行汇总")
                ' Groups the loaded records on row and col, with text as the value field, so each
                ' template cell gets one value.
                bb = gllei.HB分组合并(bb, "row,col", "text")
                RaiseEvent BiLi计算比例("汇总完成，准备写入到模板中")
                If bb.Rows.Count > 0 Then
                    Dim sj As Integer
                    For sj = 0 To bb.Rows.Count - 1

                        ' A value is written only when row and col are at least 1 and less than
                        ' the grid's Rows and Cols. Row 0, column 0, positions outside the
                        ' template and non-numeric positions (Val gives 0) are all skipped.
                        If (Val(bb.Rows(sj)("row").ToString) > 0 And Val(bb.Rows(sj)("row").ToString) < ShowGrid.Rows) Then
                            If (Val(bb.Rows(sj)("col").ToString) > 0 And Val(bb.Rows(sj)("col").ToString) < ShowGrid.Cols) Then
                                ShowGrid.Cell(Val(bb.Rows(sj)("row").ToString), Val(bb.Rows(sj)("col").ToString)).Text = bb.Rows(sj)("text").ToString
                                ShowGrid.Cell(Val(bb.Rows(sj)("row").ToString), Val(bb.Rows(sj)("col").ToString)).Tag = ""
                            End If

                        End If

                    Next

                End If
                Dim h As New yonghubaobiao("", "", "", False)
                RaiseEvent BiLi计算比例("写入模板中完成，对模板原有公式进行计算")
                h.sj计算表格(ShowGrid)

            Case fangfa汇总.zj追加汇总
                RaiseEvent BiLi计算比例("正在计算整理数据")
                ' iojk is the item count of Sqll. bblie holds the items at indexes 1 to iojk and
                ' intc holds their grid columns 1 to iojk; index 0 is unused. For example, if Sqll
                ' has two items, iojk is 2, and the captions go to columns 1 and 2.
                Dim iojk As Integer = gllei.ts.ZuShu(Sqll)
                Dim bblie(iojk) As String
                Dim intc(iojk) As Integer
                Dim sj As Integer
                For sj = 1 To iojk
                    bblie(sj) = gllei.ts.QuShu(Sqll, sj)
                    intc(sj) = sj
                Next

                ' Leaves the Select rather than the Sub, so the final progress event still fires
                ' after drawing is turned back on.
                If bb.Rows.Count = 0 Then MsgBox("没有要追加的内容", MsgBoxStyle.Information, "提示") : ShowGrid.AutoRedraw = True : ShowGrid.Refresh() : Exit Select
                ' Records are reordered on tiaoJian,row. The compaction loop below starts a new
                ' grid row only when tiaoJian or the source row differs from the previous record,
                ' so records for the same pair must be next to each other.
                bb = gllei.ToDataTabDesc(bb, "tiaoJian,row")
                ' zj追加固定范围 is the header row that receives the label captions, and data starts on
                ' the row after it. That header row must therefore be less than Rows.
                If zj追加固定范围 >= ShowGrid.Rows Then
                    MsgBox("指定的固定行数不可以大于表格的总行数", MsgBoxStyle.Exclamation, "提示")
                    ShowGrid.AutoRedraw = True : ShowGrid.Refresh()
                    RaiseEvent BiLi计算比例("计算完成")
                    Exit Sub
                End If
                ' Inserting iojk columns at column 1 moves the whole template right. This is why
                ' every template column number from here on has iojk added to it.
                ShowGrid.InsertCol(1, iojk)
                For sj = 1 To iojk
                    ShowGrid.Cell(zj追加固定范围, sj).Text = bblie(sj)
                    ShowGrid.Range(zj追加固定范围, sj, zj追加固定范围, sj).Alignment = CType(10, AlignmentEnum)
                Next
                Dim shangyihang As Integer

                Dim stazhu As Integer
                stazhu = zj追加固定范围 + 1
                ' Each run of records with the same tiaoJian and source row is packed into one
                ' consecutive grid row, starting below the header. For example, with header 1, the
                ' records (A,5),(A,5),(A,6),(B,5) go to rows 2, 2, 3 and 4.
                For sj = 0 To bb.Rows.Count - 1
                    bb.Rows(sj)("col") = Val(bb.Rows(sj)("col").ToString) + iojk
                    If sj = 0 Then
                        shangyihang = Int(bb.Rows(sj)("row").ToString)
                        bb.Rows(sj)("row") = stazhu
                    Else
                        Dim shisidanggeshiyuanlai As Boolean = False
                        If bb.Rows(sj)("tiaoJian").ToString <> bb.Rows(sj - 1)("tiaoJian").ToString Then
                            shisidanggeshiyuanlai = True
                        Else
                            If bb.Rows(sj)("row").ToString <> shangyihang Then
                                shisidanggeshiyuanlai = True
                            End If
                        End If
                        If shisidanggeshiyuanlai Then stazhu += 1
                        shangyihang = Int(Val(bb.Rows(sj)("row").ToString))
                        bb.Rows(sj)("row") = stazhu

                    End If
                Next
                ' Sets the grid's row count so the last packed row (stazhu) is the final row.
                ShowGrid.Rows = stazhu + 1

                ' Writes each value to its shifted column. It then fills that row's label columns
                ' by asking Get得到指定条件的文本 for each label name within the record's tiaoJian.
                For sj = 0 To bb.Rows.Count - 1
                    ShowGrid.Cell(Val(bb.Rows(sj)("row").ToString), Val(bb.Rows(sj)("col").ToString)).Text = bb.Rows(sj)("text").ToString
                    For sxuh As Integer = 1 To iojk
                        ShowGrid.Cell(Val(bb.Rows(sj)("row").ToString), intc(sxuh)).Text = bMoBan.Get得到指定条件的文本(bb.Rows(sj)("tiaoJian").ToString, bblie(sxuh))
                    Next
                Next
                RaiseEvent BiLi计算比例("将要进行追加")
                ' Empty rows are removed only when there are data rows below the header. The
                ' columns checked come from the explicit range if one is given, otherwise from the
                ' subtotal columns, otherwise from FanWei.
                If zj追加时删空行 And ShowGrid.Rows - 1 > zj追加固定范围 Then
                    If zj追加时的空行判断范围 = "" Then
                        If zj追加小计列 <> "" Then
                            zj追加时的空行判断范围 = zj追加小计列
                        Else
                            zj追加时的空行判断范围 = FanWei
                        End If
                    End If
                    Dim ttain As Integer = gllei.ts.ZuShu(zj追加时的空行判断范围)
                    Dim iojk2 As Integer = 0
                    Dim intc2() As Integer
                    Dim scicol As String = ""
                    ' Collects the distinct template column numbers covered by every range, then
                    ' shifts them by iojk. For example, a range over columns 3–4 with iojk 2
                    ' checks grid columns 5 and 6.
                    For sj = 1 To ttain
                        Dim wwwf As MoBanAndZiBiao.fanwei
                        wwwf = bMoBan.GetFanWei数字范围(gllei.ts.QuShu(zj追加时的空行判断范围, sj))
                        For s2 = wwwf.col1 To wwwf.col2
                            scicol = gllei.ts.AddTextTo串中无就增加(scicol, Trim(s2.ToString))
                        Next
                    Next
                    iojk2 = gllei.ts.ZuShu(scicol)
                    ReDim intc2(iojk2)
                    For sj = 1 To iojk2
                        intc2(sj) = Int(Val(gllei.ts.QuShu(scicol, sj))) + iojk
                    Next
                    sj = zj追加固定范围 + 1
                    Dim shifouxiansheng As Boolean = True
                    ' After a deletion sj is not advanced, because the next row moves up into
                    ' position sj. The loop bound reads Rows again on each pass, so it shrinks as
                    ' rows are deleted.
                    Do While sj < ShowGrid.Rows
                        shifouxiansheng = True
                        For s2 = 1 To iojk2
                            If ShowGrid.Cell(sj, intc2(s2)).Text <> "" Then shifouxiansheng = False
                        Next

                        If shifouxiansheng Then
                            ShowGrid.Range(sj, 1, sj, 1).DeleteByRow()
                        Else
                            sj += 1
                        End If
                    Loop


                End If

                ' Without subtotal columns the sub ends here. Subtotal and total rows are then
                ' skipped even when sf是否小计 is True.
                If zj追加小计列 = "" Then
                    ShowGrid.AutoRedraw = True : ShowGrid.Refresh()
                    RaiseEvent BiLi计算比例("计算完成")
                    Exit Sub
                End If
                RaiseEvent BiLi计算比例("准备写入小计")
                Dim iojzhushu1 As Integer = gllei.ts.ZuShu(zj追加小计列)
                Dim fanweiall(iojzhushu1) As MoBanAndZiBiao.fanwei
                ' lie has slots 1 to 100, so the subtotal ranges together can cover at most 100
                ' columns. Each entry is a shifted grid column to be summed.
                Dim lie(100) As Integer

                Dim s3 As Integer = 0
                For s2 = 1 To iojzhushu1
                    fanweiall(s2) = bMoBan.GetFanWei数字范围(gllei.ts.QuShu(zj追加小计列, s2))
                    For lkk = fanweiall(s2).col1 To fanweiall(s2).col2
                        s3 += 1
                        lie(s3) = lkk + iojk
                    Next
                Next
                ' tota(k) keeps a running sum of every subtotal for the k-th summed column. It is
                ' written into the 总计 row at the end.
                Dim tota(s3) As Decimal
                ' A group is a run of consecutive rows whose label columns 1 to iojk all match the
                ' group's first row (shanxiaji). When row sj differs, a 小计 row is inserted at sj
                ' and sums the group's rows. For example, labels X, X, Y on rows 2–4: at sj=4 a
                ' subtotal row for rows 2–3 is inserted, Y moves to row 5, and shanxiaji becomes
                ' 5.
                If sf是否小计 Then
                    Dim shanxiaji As Integer
                    shanxiaji = zj追加固定范围 + 1
                    sj = zj追加固定范围 + 1
                    Do While sj <= ShowGrid.Rows - 1
                        ' sj is increased at the top of the loop. After an insert, the next pass
                        ' reaches the new group start itself, which fails the sj > shanxiaji test
                        ' and is not compared.
                        sj += 1
                        If sj > shanxiaji Then
                            If sj >= ShowGrid.Rows Then Exit Do
                            Dim panduanshifouxiangtongxiao As Boolean = False
                            For k = 1 To iojk
                                If ShowGrid.Cell(sj, k).Text <> ShowGrid.Cell(shanxiaji, k).Text Then panduanshifouxiangtongxiao = True
                            Next
                            If panduanshifouxiangtongxiao Then
                                ShowGrid.InsertRow(sj, 1)
                                ShowGrid.Range(sj, 1, sj, iojk).Merge()
                                ShowGrid.Range(sj, 1, sj, iojk).Alignment = CType(10, AlignmentEnum)
                                ShowGrid.Cell(sj, 1).Text = "小计"
                                For k = 1 To s3
                                    Dim aaa As Decimal = 0
                                    ' Val reads only a leading number, so cells with non-numeric
                                    ' text add 0 to the sum.
                                    For h = shanxiaji To sj - 1
                                        aaa += Val(ShowGrid.Cell(h, lie(k)).Text)
                                    Next
                                    ShowGrid.Cell(sj, lie(k)).Text = aaa.ToString
                                    tota(k) += aaa
                                Next
                                If sf是否合并 Then
                                    Dim x As Integer
                                    For x = 1 To iojk
                                        ' Merges each label column over the group's rows, so a
                                        ' repeated label is shown once.
                                        ShowGrid.Range(shanxiaji, x, sj - 1, x).Merge()
                                    Next

                                End If
                                shanxiaji = sj + 1
                            End If
                        End If
                    Loop
                    ' When the loop ends, sj is one past the last row, and the last group still
                    ' has no subtotal. That subtotal goes in row sj and the 总计 row goes right
                    ' after it.
                    If sj > shanxiaji Then
                        ' Adds two rows when needed: one for the last subtotal and one for the
                        ' grand total.
                        If sj >= ShowGrid.Rows Then
                            ShowGrid.Rows += 2
                        End If
                        ShowGrid.Range(sj, 1, sj, iojk).Merge()
                        ShowGrid.Range(sj, 1, sj, iojk).Alignment = CType(10, AlignmentEnum)
                        ShowGrid.Cell(sj, 1).Text = "小计"
                        For k = 1 To s3
                            Dim aaa As Decimal = 0
                            For h = shanxiaji To sj - 1
                                aaa += Val(ShowGrid.Cell(h, lie(k)).Text)
                            Next
                            ShowGrid.Cell(sj, lie(k)).Text = aaa.ToString
                            tota(k) += aaa
                        Next
                        If sf是否合并 Then
                            Dim x As Integer
                            For x = 1 To iojk
                                ShowGrid.Range(shanxiaji, x, sj - 1, x).Merge()
                            Next
                        End If
                        shanxiaji = sj + 1
                        sj += 1
                        ShowGrid.Range(sj, 1, sj, iojk).Merge()
                        ShowGrid.Range(sj, 1, sj, iojk).Alignment = CType(10, AlignmentEnum)
                        ShowGrid.Cell(sj, 1).Text = "总计"


                        For k = 1 To s3
                            ShowGrid.Cell(sj, lie(k)).Text = tota(k).ToString
                        Next

                    End If
                End If



        End Select
        RaiseEvent BiLi计算比例("计算完成")
        ShowGrid.AutoRedraw = True : ShowGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Looks up the "默认保存项" attribute for the current user in the template's quanxian XML. Each
    ''' item is split on "&amp;" into a name (part 1) and a value (part 2). A grid row whose column
    ''' 1 equals the name gets the value in column 2, and that cell is locked.
    ''' </summary>
    Private Sub sd用户设置锁定(ByVal MoBanBid As String, ByVal grid1 As FlexCell.Grid)
        Dim rr As DataRow = bMoBan.GetMoBanRow(MoBanBid)
        Dim xml As New XMLfast类似(rr("quanxian").ToString)
        Dim ssr As String = xml.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项")
        Dim iojk As Integer
        If ssr <> "" And grid1.Rows > 1 Then

            iojk = gllei.ts.ZuShu(ssr)
            Dim lkj As New ZhiFu任意字符分段("&")
            For sj = 1 To iojk
                For ik = 1 To grid1.Rows - 1
                    If grid1.Cell(ik, 1).Text = lkj.QuShu(gllei.ts.QuShu(ssr, sj), 1) Then grid1.Cell(ik, 2).Text = lkj.QuShu(gllei.ts.QuShu(ssr, sj), 2) : grid1.Cell(ik, 2).Locked = True
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns "" whenever the user cancels or a check fails, and GetHuiZongTab汇总 stops on "".
    ''' tiaojian返回条件 is the caller's Sqll, which becomes the append mode's label list.
    ''' </summary>
    Private Function GetSql(ByVal MoBanBid As String, ByVal FanWei As String, ByVal fangfa As chaxue方法, ByRef tiaojian返回条件 As String, ByVal xuanxiang As String, ByVal mr查询默认条件 As String, ByVal cxbid As String, ByVal 汇总方法 As fangfa汇总, Optional ByVal yy已有子表号 As String = "") As String
        GetSql = ""
        Select Case fangfa
            Case chaxue方法.t条件选择
                Dim frm As frm默认项目选择
                Dim lk As XMLfast类似
                ' lk holds the saved default options. Its 汇总/条件 attribute prefills column 2 of
                ' each condition row.
                lk = New XMLfast类似(mr查询默认条件)
                frm = New frm默认项目选择
                frm.gTiaoJian = xuanxiang

                frm.LoadShow()
                If frm.Grid1.Rows - 1 < 1 Then MsgBox("没有条件项目", MsgBoxStyle.Information, "提示") : frm.Dispose() : Exit Function
                If mr查询默认条件 <> "" Then
                    Dim tiaojian2 As String = lk.SetOrGet属性("汇总", "条件")
                    If tiaojian2 <> "" Then
                        For ijk = 1 To frm.Grid1.Rows - 1
                            frm.Grid1.Cell(ijk, 2).Text = bMoBan.Getz值for等于条件(tiaojian2, frm.Grid1.Cell(ijk, 1).Text)
                        Next
                    End If
                End If
                ' Runs after the saved defaults are filled in, so the user's locked values replace
                ' those defaults.
                sd用户设置锁定(MoBanBid, frm.Grid1)

                frm.ShowDialog()

                If Not frm.GSelectYes Then frm.Dispose() : Exit Function
                ' Saves every name=value pair, blanks included, into the query's morenxuanxiang
                ' column, so the next run is prefilled. For example, (Dept, Sales) and (Year, "")
                ' give "Dept=Sales;Year=;".
                Dim strtj As String = ""
                For sj = 1 To frm.Grid1.Rows - 1
                    If strtj = "" Then
                        strtj = frm.Grid1.Cell(sj, 1).Text & "=" & frm.Grid1.Cell(sj, 2).Text & ";"
                    Else
                        strtj &= frm.Grid1.Cell(sj, 1).Text & "=" & frm.Grid1.Cell(sj, 2).Text & ";"
                    End If
                Next

                lk.SetOrGet属性("汇总", "条件", True) = strtj
                Me.rwSetGet(cxbid, "morenxuanxiang", MoBanBid) = lk.GText

                ' Builds the match pattern. A blank value becomes the LIKE wildcard %, and that
                ' item's name is added to tiaojian返回条件. With the example above, stra is
                ' "Dept=Sales;Year=%;" and the returned list is "Year".
                Dim stra As String = ""
                For sj = 1 To frm.Grid1.Rows - 1
                    If stra = "" Then
                        If frm.Grid1.Cell(sj, 2).Text = "" Then
                            stra = frm.Grid1.Cell(sj, 1).Text & "=%" & ";"

                            If tiaojian返回条件 = "" Then
                                tiaojian返回条件 = frm.Grid1.Cell(sj, 1).Text
                            Else
                                tiaojian返回条件 &= "," & frm.Grid1.Cell(sj, 1).Text
                            End If
                        Else
                            stra = frm.Grid1.Cell(sj, 1).Text & "=" & frm.Grid1.Cell(sj, 2).Text & ";"
                        End If
                    Else
                        If frm.Grid1.Cell(sj, 2).Text = "" Then
                            stra &= frm.Grid1.Cell(sj, 1).Text & "=%" & ";"
                            If tiaojian返回条件 = "" Then
                                tiaojian返回条件 = frm.Grid1.Cell(sj, 1).Text
                            Else
                                tiaojian返回条件 &= "," & frm.Grid1.Cell(sj, 1).Text
                            End If
                        Else
                            stra &= frm.Grid1.Cell(sj, 1).Text & "=" & frm.Grid1.Cell(sj, 2).Text & ";"
                        End If
                    End If
                Next
                frm.Dispose()
                If tiaojian返回条件 <> "" Then
                    stra = " tiaoJian like '" & Replace(stra, "'", "''") & "' and baobiaoBid='" & SqlWenBen(MoBanBid) & "' "

                Else
                    stra = " tiaoJian ='" & Replace(stra, "'", "''") & "' and baobiaoBid='" & SqlWenBen(MoBanBid) & "' "
                End If
                ' At least one item must be left blank, because the blank items are the ones that
                ' vary between result rows. If every item is filled, the function returns "".
                If tiaojian返回条件 = "" Then

                    MsgBox("没有选择要追加的内容！", MsgBoxStyle.Information, "提示")

                    Exit Function
                End If

                ' Converts each FanWei item into numeric bounds (row1, row2, col1, col2) with
                ' GetFanWei数字范围.
                Dim iojk As Integer = gllei.ts.ZuShu(FanWei)
                Dim fanweiyy(iojk) As MoBanAndZiBiao.fanwei
                For sj = 1 To iojk

                    fanweiyy(sj) = New MoBanAndZiBiao.fanwei
                    fanweiyy(sj) = bMoBan.GetFanWei数字范围(gllei.ts.QuShu(FanWei, sj))
                Next
                Dim stazhu1 As Integer

                Dim stazhu2 As Integer
                ' In append mode every range must have the same row1 and row2 as the first range,
                ' because all of them are packed into the same grid rows.
                If 汇总方法 = fangfa汇总.zj追加汇总 Then
                    For sj = 1 To iojk
                        If stazhu1 = 0 Then stazhu1 = fanweiyy(sj).row1 : stazhu2 = fanweiyy(sj).row2
                        If stazhu1 <> fanweiyy(sj).row1 Then MsgBox("当追加汇总行时，范围行数不可以发生改变", MsgBoxStyle.Exclamation, "提示") : Exit Function
                        If stazhu2 <> fanweiyy(sj).row2 Then MsgBox("当追加汇总行时，范围行数不可以发生改变", MsgBoxStyle.Exclamation, "提示") : Exit Function
                    Next
                End If
                Dim stra1 As String = ""

                ' Joins one clause per range with OR. Each clause repeats the full pattern
                ' condition, because in SQL AND binds tighter than OR. Two ranges give "P and row…
                ' or P and row…".
                For sj = 1 To iojk
                    If stra1 = "" Then
                        stra1 = stra & " and  row>=" & fanweiyy(sj).row1.ToString & " and row<=" & fanweiyy(sj).row2.ToString & " and col>=" & fanweiyy(sj).col1.ToString & " and col<=" & fanweiyy(sj).col2.ToString
                    Else
                        stra1 = stra1 & " or " & stra & " and  row>=" & fanweiyy(sj).row1.ToString & " and row<=" & fanweiyy(sj).row2.ToString & " and col>=" & fanweiyy(sj).col1.ToString & " and col<=" & fanweiyy(sj).col2.ToString
                    End If
                Next

                GetSql = stra1
            Case chaxue方法.z子表选择
                Dim btt As String = GetBaoBiaoShuJuName(MoBanBid)
                Dim ssfrom_select As String = " select row,col,text,tiaoJian from " & btt & " where "
                Dim yobzh As String = ""
                Dim frm As New frm子表选择(MoBanBid, mr查询默认条件, cxbid)
                ' When a sub-table number is given, the dialog is not shown, but the form is still
                ' created and then disposed.
                If yy已有子表号 = "" Then
                    frm.ShowDialog()
                    yobzh = frm.gbyes
                Else
                    yobzh = yy已有子表号
                End If
                frm.Dispose()


                If yobzh <> "" Then
                    ' Gets the sub-table's saved tiaoJian values. If none are found, the query
                    ' stops with "".
                    Dim lk2 As String = bMoBan.Getzb子表保存条件(yobzh)
                    If lk2 = "" Then MsgBox("没有指定的内容", MsgBoxStyle.Information, "提示") : Exit Function
                    Dim iojzhushu As Integer = gllei.ts.ZuShu(FanWei)
                    Dim fanweiall(iojzhushu) As MoBanAndZiBiao.fanwei
                    For sj = 1 To iojzhushu
                        fanweiall(sj) = New MoBanAndZiBiao.fanwei
                        fanweiall(sj) = bMoBan.GetFanWei数字范围(gllei.ts.QuShu(FanWei, sj))
                    Next
                    Dim stazhu1 As Integer

                    Dim stazhu2 As Integer
                    If 汇总方法 = fangfa汇总.zj追加汇总 Then
                        For sj = 1 To iojzhushu
                            If stazhu1 = 0 Then stazhu1 = fanweiall(sj).row1 : stazhu2 = fanweiall(sj).row2
                            If stazhu1 <> fanweiall(sj).row1 Then MsgBox("当追加汇总行时，范围行数不可以发生改变", MsgBoxStyle.Exclamation, "提示") : Exit Function

                            If stazhu2 <> fanweiall(sj).row2 Then MsgBox("当追加汇总行时，范围行数不可以发生改变", MsgBoxStyle.Exclamation, "提示") : Exit Function
                        Next
                    End If
                    Dim stra As String = ""
                    Dim iojzhushu2 As Integer = gllei.ts.ZuShu(lk2)
                    ' Builds one SELECT for each pair of range and saved condition, joined with
                    ' UNION. For example, 2 ranges and 3 conditions give 6 selects. UNION also
                    ' removes duplicate (row, col, text, tiaoJian) records.
                    For sj = 1 To iojzhushu
                        For s2 = 1 To iojzhushu2
                            If stra = "" Then
                                stra = ssfrom_select & " baobiaoBid='" & SqlWenBen(MoBanBid) & "' and tiaoJian='" & Replace(gllei.ts.QuShu(lk2, s2), "'", "''") & "' and  row>=" & fanweiall(sj).row1.ToString & " and row<=" & fanweiall(sj).row2.ToString & " and col>=" & fanweiall(sj).col1.ToString & " and col<=" & fanweiall(sj).col2.ToString
                            Else
                                stra = stra & " UNION " & ssfrom_select & "baobiaoBid='" & SqlWenBen(MoBanBid) & "' and tiaoJian='" & Replace(gllei.ts.QuShu(lk2, s2), "'", "''") & "' and  row>=" & fanweiall(sj).row1.ToString & " and row<=" & fanweiall(sj).row2.ToString & " and col>=" & fanweiall(sj).col1.ToString & " and col<=" & fanweiall(sj).col2.ToString
                            End If
                        Next
                    Next
                    ' In this mode the label columns for append mode come from the template's
                    ' tiaoJianxiangmu.
                    tiaojian返回条件 = bMoBan.GetMoBanCol(MoBanBid, "tiaoJianxiangmu")
                    GetSql = stra
                Else
                    MsgBox("没有指定内容，不再进行汇总", MsgBoxStyle.Information, "提示")
                    GetSql = ""
                End If
        End Select

    End Function
    Function ChaXueFor子表号(ByVal ziHao As String, ByVal MoBanRow As DataRow) As DataTable
        If MoBanRow Is Nothing Then
            Exit Function
        End If
        Dim tablename As String = GetBaoBiaoShuJuName(MoBanRow("bid").ToString)
        Dim sqll1 As String = " select row,col,text,tiaoJian from " & tablename & " where "
        If ziHao = "" Then
            Exit Function
        End If
    End Function
#Region "新增、修改、删除子表的保存条件"
    ''' <summary>
    ''' Adds a saved query row scoped to the template and zhangTao, and returns the result text of
    ''' bty.update. An empty string means success, the same check edit makes. An empty MoBanBid
    ''' returns a message without touching bty.
    ''' </summary>
    Public Function add(ByVal MoBanBid As String, ByVal name As String, ByVal Fenlei As String, ByVal FanWei As String, ByVal shuming As String, ByVal gudingrow As String, ByVal xiaojifanwei As String, ByVal Xiaoji As Boolean, ByVal HeTonglei As Boolean, ByVal morenxuanxiang As String, ByVal zj追加时空行范围判断 As String) As String
        If MoBanBid = "" Then Return "没有指定模板"
        bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "' and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
        bty.Add()
        bty.GBRow("zhangtao") = gllei.gShezhi公设置.G_zhangTao
        bty.GBRow("name") = name
        bty.GBRow("lei") = Fenlei
        bty.GBRow("mobanbid") = MoBanBid
        bty.GBRow("shuoming") = shuming
        bty.GBRow("fanwei") = FanWei
        bty.GBRow("gudingrow") = gudingrow
        bty.GBRow("xiaojifanwei") = xiaojifanwei
        ' Flags are stored as the text "1" or "0". GetMoRen默认汇总查询bid compares gudingrow with "1"
        ' in the same way.
        If Xiaoji Then bty.GBRow("Xiaoji") = "1" Else bty.GBRow("Xiaoji") = "0"
        If HeTonglei Then bty.GBRow("HeTonglei") = "1" Else bty.GBRow("HeTonglei") = "0"
        bty.GBRow("KongHangFanWei") = zj追加时空行范围判断
        bty.GBRow("morenxuanxiang") = morenxuanxiang
        Return bty.update()
    End Function
    ''' <summary>
    ''' If bty.edit returns a non-empty message, that message is returned and nothing is written.
    ''' Because mobanbid is rewritten, a row can be moved to another template.
    ''' </summary>
    Public Function edit(ByVal CaXunBid As String, ByVal MoBanBid As String, ByVal name As String, ByVal Fenlei As String, ByVal FanWei As String, ByVal shuming As String, ByVal gudingrow As String, ByVal xiaojifanwei As String, ByVal Xiaoji As Boolean, ByVal HeTonglei As Boolean, ByVal morenxuanxiang As String, ByVal zj追加时空行范围判断 As String) As String
        If CaXunBid = "" Then Return "没有指定要修改的内容"
        bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
        Dim r As String = bty.edit(CaXunBid)
        If r <> "" Then Return r
        bty.GBRow("name") = name
        bty.GBRow("lei") = Fenlei
        bty.GBRow("mobanbid") = MoBanBid
        bty.GBRow("fanwei") = FanWei
        bty.GBRow("shuoming") = shuming
        bty.GBRow("gudingrow") = gudingrow
        bty.GBRow("xiaojifanwei") = xiaojifanwei
        If Xiaoji Then bty.GBRow("Xiaoji") = "1" Else bty.GBRow("Xiaoji") = "0"
        If HeTonglei Then bty.GBRow("HeTonglei") = "1" Else bty.GBRow("HeTonglei") = "0"
        bty.GBRow("KongHangFanWei") = zj追加时空行范围判断
        bty.GBRow("morenxuanxiang") = morenxuanxiang
        Return bty.update()
    End Function
    ''' <summary>
    ''' Returns the message from bty.del when it is not empty. Otherwise the function ends without a
    ''' Return, so the caller gets Nothing.
    ''' </summary>
    Public Function del(ByVal CaXunBid As String, ByVal MoBanBid As String) As String
        If CaXunBid = "" Then Return "没有指定要删除的内容"
        bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
        Dim r As String = bty.del(CaXunBid)
        If r <> "" Then Return r
    End Function

    ''' <summary>
    ''' Shows the template's saved queries in G, within the current zhangTao.
    ''' </summary>
    Public Sub BangDing(ByVal G As Grid, ByVal MoBanBid As String)
        bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
        bty.showGrid(G)
    End Sub
    ''' <summary>
    ''' Only sets the bty scope, so later bty calls act on this template's rows.
    ''' </summary>
    Public Sub oneBangDingForMoBanBid(ByVal MoBanBid As String)
        bty.Col = "mobanbid ='" + SqlWenBen(MoBanBid) + "'  and zhangTao='" + SqlWenBen(gllei.gShezhi公设置.G_zhangTao) + "'"
    End Sub
#End Region

End Class
