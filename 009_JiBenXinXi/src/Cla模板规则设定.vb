' Binds a form template laid out on a FlexCell grid to a database save rule, so the grid can add,
' load, browse, step through and save records. The constructor finds the template row, reads its
' key-field table (bGuanJianZi) and creates SaveGuiZe. SetGeShi must run next: it records each
' field's grid row and column from the cell Tags, and nearly every other member finds cells
' through those row/col values and skips fields whose position is still 0. Add fills defaults and
' generated numbers, Edit loads a record by bid through SaveGuiZe plus a LEFT OUTER JOIN query for
' lookup columns, UPOpen上张下张 moves to a neighbouring record, and save copies cell values back into
' SaveGuiZe and updates. The shared bqd flag is False while the class itself rewrites cells, so
' the CellChange and RowColChange handlers ignore those writes; Gb_MoShi and bBid当前 carry the
' current mode and record between Add, Edit and save.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports FlexCell
Imports System.Data.Sql
Imports System.Object
Imports TextSet
Imports System.Drawing
Imports SetGrid

Public Class Cla模板规则设定
    '用来处理模板中所有带来的关联设置
    '采用的关联规则设定是以bid为关键字，也就是字段的唯一标识
    Private mobanlei As New TongYong.TongYongData("保存模板对应关系表")
    ''' <summary>
    ''' Shared helper object. Its gShezhi公设置 settings, ts string helpers and query methods are used
    ''' throughout the class.
    ''' </summary>
    Private gllei As New gl.gl(True)

    ''' <summary>
    ''' Template row found by the constructor. Its guizi column names the save rule that both bSxlei
    ''' and SaveGuiZe are built from.
    ''' </summary>
    Private browgz As DataRow
    ''' <summary>
    ''' Reads one property of a field, given the field's shuxing value and a property name string
    ''' such as "保存的数据库列".
    ''' </summary>
    Private bSxlei As clas属性读写
    '与模板所在窗体的grid有关的变量
    Private bGuanJianZi As New DataTable
    Private bgset As New SetGrid.SetGrid


    ''' <summary>
    ''' Declared WithEvents so that the ButtonClick, CellChange and RowColChange handlers at the end
    ''' of the class receive this grid's events.
    ''' </summary>
    Public WithEvents G As FlexCell.Grid

    ''' <summary>
    ''' Re-entry guard for the grid event handlers: they act only while it is True. Public methods
    ''' set it False before rewriting cells and True when done. After a successful constructor it
    ''' keeps its default False, so user edits are ignored until SetGeShi, Add or Edit finishes.
    ''' </summary>
    Private bqd As Boolean


    ''' <summary>
    ''' Highlight state toggled by TuChuXianShi: True after key cells were painted yellow, False
    ''' after they were painted white.
    ''' </summary>
    Private bTuChu As Boolean
    ''' <summary>
    ''' Stays Nothing when the constructor exits early. Add, Edit and save check for that and return
    ''' without doing anything.
    ''' </summary>
    Public SaveGuiZe As TongYong.TongYongData
    ''' <summary>
    ''' Bid of the record last loaded by Edit. Add clears it, and save refuses to run in "修改" mode
    ''' while it is empty.
    ''' </summary>
    Public bBid当前 As String
    ''' <summary>
    ''' Current mode string: "增加" after Add, "修改" or "浏览" after Edit, and "修改" or "增加" after save
    ''' depending on whether the update returned an error.
    ''' </summary>
    Public Gb_MoShi As String
    ''' <summary>
    ''' Extra condition values passed to the constructor. save writes them into the trailing 特殊条件
    ''' columns, and GetLeftOuterJoinSQL checks whether they are present.
    ''' </summary>
    Public gbtb特别条件 As String
    ''' <summary>
    ''' Where clause produced from the rule's 特殊条件 in the constructor. GetLeftOuterJoinSQL uses it
    ''' as the base filter of its query. It is assigned only when the rule has a 特殊条件.
    ''' </summary>
    Private BsaveSQL As String


    ''' <summary>
    ''' Toggles highlighting of every placed key field: the first call paints those cells yellow,
    ''' the next paints them white. The original back colour is not restored. Fields with row or col
    ''' still 0, because SetGeShi did not find them, are skipped.
    ''' </summary>
    Public Sub TuChuXianShi()

        '突出显示关键字，或不显示关键字
        Dim i As Integer
        If bTuChu = False Then
            If bGuanJianZi.Rows.Count > 0 Then
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                        G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).BackColor = Color.Yellow
                    End If
                Next
            End If
            bTuChu = True
        Else
            If bGuanJianZi.Rows.Count > 0 Then
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                        G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).BackColor = Color.White
                    End If
                Next
            End If
            bTuChu = False
        End If


    End Sub
    ''' <summary>
    ''' Loads the template row for MoBanHao and builds the field table and save rule from its guizi
    ''' value. On any failure it shows a message box or exits silently, sets bqd True and leaves
    ''' SaveGuiZe Nothing. zx特别条件 is kept only when construction succeeds.
    ''' </summary>
    Public Sub New(ByVal gg As FlexCell.Grid, ByVal MoBanHao As String, Optional ByVal zx特别条件 As String = "")
        gbtb特别条件 = ""

        G = gg
        ' The account/subject filter must be set before GetRowForBid, so the template lookup only
        ' sees rows that belong to the current account and subject or are shared.
        mobanlei.Col(TongYong.TongYongData.sx属性.Where) = "  Zhangtao is null and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and  Zhuti ='" & gllei.gShezhi公设置.G_ZhuTi & "'"
        browgz = mobanlei.GetRowForBid(MoBanHao)
        If browgz Is Nothing Then
            MsgBox("没有指到指定的模板号", MsgBoxStyle.Exclamation, "提示")
            bqd = True
            Exit Sub
        End If
        If browgz.Item("guizi").ToString = "" Then
            MsgBox("模板中没有指定保存规则", MsgBoxStyle.Exclamation, "提示")
            bqd = True
            Exit Sub
        End If


        ' bSxlei and bGuanJianZi both come from the same guizi value. GetSuXing and the other
        ' property reads rely on each bGuanJianZi row's shuxing being understood by this reader.
        bSxlei = New clas属性读写(browgz.Item("guizi").ToString)

        ' Each row describes one field, with at least the columns Bid, name, texing and shuxing.
        ' The row and col columns added next are untyped and stay empty until SetGeShi fills them,
        ' which is why they are always read through Val.
        bGuanJianZi = bSxlei.GetGuanJianZi(browgz.Item("guizi").ToString)
        bGuanJianZi.Columns.Add("row")
        bGuanJianZi.Columns.Add("col")

        ' A rule without key fields stops here, before SaveGuiZe is created, so the object cannot
        ' add, edit or save.
        If bGuanJianZi.Rows.Count = 0 Then
            bqd = True
            Exit Sub
        End If
        '创建SaveGuiZe
        SaveGuiZe = New TongYong.TongYongData(browgz.Item("guizi").ToString)

        ' When the rule has a 特殊条件, SelectGet.TeBieWhere特别列分析 rewrites its Where using the
        ' caller's extra condition. BsaveSQL keeps that result as the filter for the join query.
        If SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件) <> "" Then
            Dim fz As New SelectGet("", "")
            SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where) = fz.TeBieWhere特别列分析(SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件), SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where), zx特别条件, SaveGuiZe.Col(TongYong.TongYongData.sx属性.Table))
            BsaveSQL = SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where)

        End If

        gbtb特别条件 = zx特别条件
    End Sub

    ''' <summary>
    ''' Prepares the grid from the template. The template cells carry field Bids in their Tag. This
    ''' method records where each field sits, sets each cell's editor from the field's type, and
    ''' then blanks the cell's Text and Tag. It must run once before Add, Edit, save or any lookup
    ''' by row/col. A second run finds no Tags left, so the recorded positions stay as they are.
    ''' </summary>
    Public Sub SetGeShi()
        bqd = False
        Dim r, c As Integer
        Dim BiaoTiTab As String
        ' First pass, row-major. If two cells carry the same Bid, the later cell wins. If
        ' bGuanJianZi holds duplicate Bids, every such row gets the position.
        For r = 1 To G.Rows - 1
            For c = 1 To G.Cols - 1
                If G.Cell(r, c).Tag <> "" Then
                    If bGuanJianZi.Rows.Count > 0 Then
                        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                            If G.Cell(r, c).Tag = bGuanJianZi.Rows(i).Item("Bid").ToString Then
                                bGuanJianZi.Rows(i).Item("row") = r
                                bGuanJianZi.Rows(i).Item("col") = c
                            End If
                        Next
                    End If
                End If
            Next
        Next

        ' Second pass. BiaoTiTab is captured before the Tag is cleared at the end of each cell,
        ' because the type and property lookups below need the Bid.
        For r = 1 To G.Rows - 1
            For c = 1 To G.Cols - 1
                BiaoTiTab = G.Cell(r, c).Tag
                If G.Cell(r, c).Tag <> "" Then
                    '开始逐列进行设置
                    If GetLie类型(BiaoTiTab) = clas属性读写.lx类型.w文本 Then
                        Dim bstr As String
                        bstr = GetSuXing(BiaoTiTab, clas属性读写.sx属性.Celltype)
                        ' Celltype values are compared exactly. A text field with any other
                        ' non-empty Celltype keeps the cell type the template already had.
                        If bstr = "button" Then
                            G.Cell(r, c).CellType = CellTypeEnum.Button
                        ElseIf bstr = "ComboBox" Then
                            G.Cell(r, c).CellType = CellTypeEnum.ComboBox
                        ElseIf bstr = "CheckBox" Then
                            G.Cell(r, c).CellType = CellTypeEnum.CheckBox
                        ElseIf bstr = "" Then
                            G.Cell(r, c).CellType = CellTypeEnum.TextBox
                        End If
                    End If
                    ' Number fields get a real-number mask. Their decimal places are applied
                    ' later, in G_RowColChange, when the user enters the cell.
                    If GetLie类型(BiaoTiTab) = clas属性读写.lx类型.s数学 Then
                        G.Cell(r, c).CellType = CellTypeEnum.TextBox
                        G.Cell(r, c).Mask = MaskEnum.Real
                    End If
                    If GetLie类型(BiaoTiTab) = clas属性读写.lx类型.r日期 Then
                        G.Cell(r, c).CellType = CellTypeEnum.Calendar
                    End If
                    ' A number-series field is locked only when 用户可修改 is "不可以". Add and lockGrid
                    ' later unlock every placed field again.
                    If GetLie类型(BiaoTiTab) = clas属性读写.lx类型.b编号 Then
                        G.Cell(r, c).CellType = CellTypeEnum.TextBox
                        If GetSuXing(BiaoTiTab, clas属性读写.sx属性.用户可修改) = "不可以" Then
                            G.Cell(r, c).Locked = True
                        End If
                    End If
                    ' Clearing Text and Tag removes the Bid markers, so from here on the
                    ' field-to-cell mapping exists only in bGuanJianZi's row and col columns.
                    G.Cell(r, c).Text = ""
                    G.Cell(r, c).Tag = ""
                End If
            Next
        Next
        bqd = True

    End Sub
    ''' <summary>
    ''' Maps a field's texing to a type: empty or "文本" gives w文本, and "日期", "数学" and "编号" give their
    ''' own types. An empty key, an unknown Bid or an unrecognised texing returns the enum's default
    ''' value instead of matching anything.
    ''' </summary>
    Public Function GetLie类型(ByVal GJZ As String) As clas属性读写.lx类型

        If GJZ = "" Then
            Return ""
        End If
        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If
        Dim i As Integer
        Dim GetStr As String
        ' The first row whose Bid matches and has a recognised texing decides the result. A
        ' matching row with another texing lets the search continue.
        For i = 0 To bGuanJianZi.Rows.Count - 1
            If GJZ = bGuanJianZi.Rows(i).Item("Bid").ToString Then
                GetStr = bGuanJianZi.Rows(i).Item("texing").ToString
                If GetStr = "" Then
                    Return clas属性读写.lx类型.w文本
                End If
                If GetStr = "文本" Then
                    Return clas属性读写.lx类型.w文本
                End If
                If GetStr = "日期" Then
                    Return clas属性读写.lx类型.r日期
                End If
                If GetStr = "数学" Then
                    Return clas属性读写.lx类型.s数学
                End If
                If GetStr = "编号" Then
                    Return clas属性读写.lx类型.b编号
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Starts a new record. It locks every cell, unlocks the placed key fields, fills date defaults
    ''' and generated numbers, then calls SaveGuiZe.Add and switches to "增加" with no current bid.
    ''' The grid cells are not cleared first, so values already in the fields stay.
    ''' </summary>
    Public Function Add()
        bqd = False
        Dim r, c As Integer
        ' Rows and columns start at 1, which leaves the fixed header row and column alone.
        For r = 1 To G.Rows - 1
            For c = 1 To G.Cols - 1
                G.Cell(r, c).Locked = True
            Next
        Next

        ' Dates are filled in a loop of their own before any numbering. BianHao计算编号且执行 reads the
        ' current cell values, including year, month and day taken from date cells, to choose
        ' which existing numbers to count.
        If bGuanJianZi.Rows.Count > 0 Then
            For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                    G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Locked = False
                    If bGuanJianZi.Rows(i).Item("texing").ToString = "日期" Then

                        Dim bstr As String
                        bstr = GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.日期初始显示)
                        ' 日期初始显示 picks the source of the default date: the login year, month and
                        ' day from settings, the time from gllei.GetTime, or the local date. Any
                        ' other value leaves the date cell as it is.
                        If bstr = "登陆日期" Then
                            G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text = CDate(gllei.gShezhi公设置.G_nian & "-" & gllei.gShezhi公设置.G_Yue & "-" & gllei.gShezhi公设置.G_ri)
                        ElseIf bstr = "服务器日期" Then
                            G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text = CStr(gllei.GetTime)
                        ElseIf bstr = "本机日期" Then
                            G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text = Now.Date

                        End If
                    End If
                End If
            Next
            ' Second pass. Every 编号 field is given the next number computed from the values now in
            ' the grid.
            For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                    G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Locked = False
                    If bGuanJianZi.Rows(i).Item("texing").ToString = "编号" Then
                        G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text = Me.BianHao计算编号且执行(bGuanJianZi.Rows(i).Item("bid").ToString)
                    End If
                End If
            Next
        End If
        ' Mode and current bid change only when a save rule exists, so a failed constructor leaves
        ' Gb_MoShi unchanged.
        If Not SaveGuiZe Is Nothing Then
            SaveGuiZe.Add()
            Gb_MoShi = "增加"
            bBid当前 = ""
        End If
        bqd = True
    End Function
    ''' <summary>
    ''' Computes the next number for a 编号 field. 规则关键字 lists the database columns that group the
    ''' numbers. Each column must belong to some key field, and the values of those fields in the
    ''' grid become an AND filter. The rows found under that filter are handed to GetBianHao自动编号.
    ''' The result is "" when the field has no save column, when a rule column is not covered by any
    ''' field, or when no grid value contributed to the filter.
    ''' </summary>
    Public Function BianHao计算编号且执行(ByVal bid As String) As String
        Dim bGuiZe, bStr, bPanDuan, BStrU, BTableLei, BSaveColu, BianHao As String
        Dim i As Integer
        bStr = GetSuXing(bid, clas属性读写.sx属性.编号计算公式)
        bGuiZe = GetSuXing(bid, clas属性读写.sx属性.规则关键字)
        BSaveColu = GetSuXing(bid, clas属性读写.sx属性.保存的数据库列)
        ' Without a save column there is nothing to number against, so the field gets an empty
        ' number.
        If BSaveColu = "" Then
            Return ""
        End If
        BStrU = ""
        ' bPanDuan starts as the whole rule, and each rule column found on a field is removed from
        ' it. Anything left at the end means a rule column has no field, and the method then
        ' returns "".
        bPanDuan = bGuiZe
        If bGuiZe <> "" Then
            If bGuanJianZi.Rows.Count > 0 Then
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    ' Non-date fields contribute only their save column. Date fields, in the Else
                    ' branch, may contribute up to four columns: the full date column plus the
                    ' year, month and day columns.
                    If bGuanJianZi.Rows(i).Item("texing").ToString <> "日期" Then
                        BTableLei = GetSuXing(bGuanJianZi.Rows(i).Item("bid"), clas属性读写.sx属性.保存的数据库列)
                        If BTableLei <> "" Then
                            ' A column counts only when gllei.ts.Find串一含串二中的至少一值 reports it
                            ' against the rule. It is removed from bPanDuan even if the field is
                            ' not on the grid or is empty, so an empty value narrows nothing but
                            ' does not make the method fail.
                            If gllei.ts.Find串一含串二中的至少一值(BTableLei, bGuiZe) = True Then
                                bPanDuan = gllei.ts.DelText(bPanDuan, BTableLei)
                                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                                    ' Values are trimmed and single quotes doubled before they go
                                    ' into the SQL literal. For example a year column nian and a
                                    ' cell dated 2024-03-05 add nian='2024'.
                                    If Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)) <> "" Then
                                        If BStrU = "" Then
                                            BStrU = BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)), "'", "''") & "'"
                                        Else
                                            BStrU = BStrU & " and " & BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)), "'", "''") & "'"
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    Else
                        BTableLei = GetSuXing(bGuanJianZi.Rows(i).Item("bid"), clas属性读写.sx属性.保存的数据库列)
                        If BTableLei <> "" Then
                            If gllei.ts.Find串一含串二中的至少一值(BTableLei, bGuiZe) = True Then
                                bPanDuan = gllei.ts.DelText(bPanDuan, BTableLei)
                                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                                    If Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)) <> "" Then
                                        If BStrU = "" Then
                                            BStrU = BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)), "'", "''") & "'"
                                        Else
                                            BStrU = BStrU & " and " & BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString)), "'", "''") & "'"
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        BTableLei = GetSuXing(bGuanJianZi.Rows(i).Item("bid"), clas属性读写.sx属性.年保存的列)
                        If BTableLei <> "" Then
                            If gllei.ts.Find串一含串二中的至少一值(BTableLei, bGuiZe) = True Then
                                bPanDuan = gllei.ts.DelText(bPanDuan, BTableLei)
                                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                                    If Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.n年)) <> "" Then
                                        If BStrU = "" Then
                                            BStrU = BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.n年)), "'", "''") & "'"
                                        Else
                                            BStrU = BStrU & " and " & BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.n年)), "'", "''") & "'"
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        BTableLei = GetSuXing(bGuanJianZi.Rows(i).Item("bid"), clas属性读写.sx属性.月保存的列)
                        If BTableLei <> "" Then
                            If gllei.ts.Find串一含串二中的至少一值(BTableLei, bGuiZe) = True Then
                                bPanDuan = gllei.ts.DelText(bPanDuan, BTableLei)
                                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                                    If Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.y月)) <> "" Then
                                        If BStrU = "" Then
                                            BStrU = BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.y月)), "'", "''") & "'"
                                        Else
                                            BStrU = BStrU & " and " & BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.y月)), "'", "''") & "'"
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        BTableLei = GetSuXing(bGuanJianZi.Rows(i).Item("bid"), clas属性读写.sx属性.日保存的列)
                        If BTableLei <> "" Then
                            If gllei.ts.Find串一含串二中的至少一值(BTableLei, bGuiZe) = True Then
                                bPanDuan = gllei.ts.DelText(bPanDuan, BTableLei)
                                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                                    If Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.r日)) <> "" Then
                                        If BStrU = "" Then
                                            BStrU = BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.r日)), "'", "''") & "'"
                                        Else
                                            BStrU = BStrU & " and " & BTableLei & "='" & Replace(Trim(GetZhiForBid要保存于数据库(bGuanJianZi.Rows(i).Item("bid").ToString, save值forShuXing.r日)), "'", "''") & "'"
                                        End If

                                    End If
                                End If
                            End If
                        End If

                    End If
                Next
            End If
        Else
            ' An empty rule leaves the function without assigning a result.
            Exit Function
        End If
        If bPanDuan <> "" Then
            Return ""
        End If

        If BStrU <> "" And browgz.Item("guizi").ToString <> "" Then
            Dim bGuiZeU As New TongYong.TongYongData(browgz.Item("guizi").ToString)
            ' When the rule's Where has no "=" after its first character, bGuiZeU gets a blank
            ' Where before its Where is set from the combined filter.
            If InStr(SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where), "=") <= 1 Then
                bGuiZeU.Col(TongYong.TongYongData.sx属性.Where) = " "
            End If
            ' The grid filter is appended with a leading " and " to the rule's own Where through
            ' SaveGuiZe.bty.GetWhereSqlForOr, so the numbers counted stay within the rule's normal
            ' scope.
            BStrU = SaveGuiZe.bty.GetWhereSqlForOr(SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where), " and " + BStrU)
            bGuiZeU.Col(TongYong.TongYongData.sx属性.Where) = BStrU
            Dim bTab As New DataTable
            ' Selects the rule columns and the number column from the rule's table. Only BSaveColu
            ' is read later.
            bTab = Me.gllei.GetDataTable("select " & bGuiZe & "," & BSaveColu & " from " & bGuiZeU.Col(TongYong.TongYongData.sx属性.Table) & " where " & BStrU)
            ' 编号方法 "补充" fills the first gap in the series; any other value continues after the
            ' largest number. Both use the field's 数字编号前文本 as the prefix and the default width of
            ' 5.
            If GetSuXing(bid, clas属性读写.sx属性.编号方法) = "补充" Then
                BianHao = Me.GetBianHao自动编号(bTab, BSaveColu, BuOrTian填补.t填补, GetSuXing(bid, clas属性读写.sx属性.数字编号前文本))
            Else
                BianHao = Me.GetBianHao自动编号(bTab, BSaveColu, BuOrTian填补.z追加, GetSuXing(bid, clas属性读写.sx属性.数字编号前文本))
            End If
            Return BianHao
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Default property that writes Text, or Tag when bxtt is TextOrTag.tag, into the cell of every
    ''' bGuanJianZi row whose bid matches. An empty bid, or fields with no recorded position, write
    ''' nothing.
    ''' </summary>
    Default Public WriteOnly Property SetGridTextForBid(ByVal bid As String, Optional ByVal bxtt As TextOrTag = TextOrTag.Text) As String
        Set(value As String)
            '根据bid给GRID设置值
            If bid = "" Then
                Exit Property
            End If
            Dim i, r, c As Integer

            If bGuanJianZi.Rows.Count > 0 Then
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    ' Matching is exact and case-sensitive here, unlike the name lookup in
                    ' SetGridTextOrTagForName.
                    If bGuanJianZi.Rows(i).Item("bid").ToString = bid Then
                        r = Val(bGuanJianZi.Rows(i).Item("row").ToString)
                        c = Val(bGuanJianZi.Rows(i).Item("col").ToString)
                        If r > 0 And c > 0 Then
                            If bxtt = TextOrTag.tag Then
                                G.Cell(r, c).Tag = value
                            Else
                                G.Cell(r, c).Text = value
                            End If

                        End If
                    End If
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writes to a field found by its display name. Name has the form "name" or "name.tag", split
    ''' on "."; for example "abc.tag" writes the Tag of the field named abc, and "abc" or "abc.text"
    ''' writes its Text.
    ''' </summary>
    Public WriteOnly Property SetGridTextOrTagForName(ByVal Name As String) As String

        Set(value As String)
            '根据名称给GRID设置值
            If Name <> "" Then
                Dim i, r, c As Integer
                If bGuanJianZi.Rows.Count > 0 Then
                    Dim gs As New TextSet.ZhiFu任意字符分段(".")
                    Dim mc, lx As String
                    mc = gs.QuShu(Name, 1)
                    lx = gs.QuShu(Name, 2)

                    For i = 0 To bGuanJianZi.Rows.Count - 1
                        ' Names are compared case-insensitively. All fields sharing the name are
                        ' written, as long as they have a grid position.
                        If bGuanJianZi.Rows(i).Item("name").ToString.ToLower = mc.ToLower Then
                            r = Val(bGuanJianZi.Rows(i).Item("row").ToString)
                            c = Val(bGuanJianZi.Rows(i).Item("col").ToString)
                            If r > 0 And c > 0 Then
                                If lx.ToLower = "tag" Then
                                    G.Cell(r, c).Tag = value
                                Else
                                    G.Cell(r, c).Text = value
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Opens the previous (up) or next (down) record relative to bid, ordered by the first 编号
    ''' field's save column, among records that share the current record's values in that field's
    ''' 规则关键字 columns. It exits quietly when the number field has no rule or column, or when the
    ''' current record has an empty rule value.
    ''' </summary>
    Public Sub UPOpen上张下张(ByVal bid As String, ByVal showFangFa As Edit显示方式, ByVal zhang张 As sx上下)
        Dim BianHaoName, Table, PanDuanColName, ShuJuKuColName, BianHaoShuXing As String
        Dim DataDRow As DataRow = Me.SaveGuiZe.GetRowForBid(bid)
        Dim i, PanDuanColNameZuShu As Integer

        BianHaoShuXing = ""
        ' Only the first field with texing "编号" is used. If there is none, BianHaoShuXing stays ""
        ' and the rule lookup decides whether to go on.
        For i = 0 To bGuanJianZi.Rows.Count - 1
            If bGuanJianZi.Rows(i).Item("texing").ToString = "编号" Then
                BianHaoShuXing = bGuanJianZi.Rows(i).Item("shuxing").ToString
                Exit For
            End If
        Next
        BianHaoName = bSxlei.GetPro单个属性(BianHaoShuXing, "规则关键字")

        If BianHaoName = "" Then
            Exit Sub
        End If
        ShuJuKuColName = bSxlei.GetPro单个属性(BianHaoShuXing, "保存的数据库列")


        If ShuJuKuColName = "" Then
            Exit Sub
        End If

        PanDuanColName = ""
        ' Each rule column's value in the current record becomes an equality, with quotes doubled.
        ' One empty value aborts the move, because the group cannot be identified. With no current
        ' record the filter keeps only the rule's own Where.
        If DataDRow Is Nothing = False Then
            PanDuanColNameZuShu = Me.gllei.ts.ZuShu(BianHaoName)

            For i = 1 To PanDuanColNameZuShu
                If DataDRow.Item(gllei.ts.QuShu(BianHaoName, i)).ToString = "" Then
                    Exit Sub
                End If
                If PanDuanColName <> "" Then
                    PanDuanColName = PanDuanColName + " and " + gllei.ts.QuShu(BianHaoName, i) + " = '" + Replace(DataDRow.Item(gllei.ts.QuShu(BianHaoName, i)).ToString, "'", "''") + "'"
                Else
                    PanDuanColName = gllei.ts.QuShu(BianHaoName, i) + " = '" + Replace(DataDRow.Item(gllei.ts.QuShu(BianHaoName, i)).ToString, "'", "''") + "'"
                End If
            Next
        End If
        If PanDuanColName <> "" Then
            PanDuanColName = " and " + PanDuanColName
        End If
        ' The ORDER BY on the number column gives the sequence the walk below depends on.
        PanDuanColName = Me.SaveGuiZe.bty.GetWhereSqlForOr(Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.Where), PanDuanColName) + " order by " + ShuJuKuColName
        Dim PanDuanValue As String = ""
        If DataDRow Is Nothing = False Then
            PanDuanValue = DataDRow.Item(ShuJuKuColName).ToString.ToLower
        End If
        ' Table holds the rule's Bid column name, not a table name. The query returns pairs of
        ' record bid and number.
        Table = Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.Bid)

        Dim dtabu As New DataTable
        dtabu = Me.gllei.GetDataTable("select " + Table + "," + ShuJuKuColName + " from  " + Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.Table) + " where " + PanDuanColName)
        If dtabu.Rows.Count = 0 Then
            Exit Sub
        End If
        If PanDuanValue <> "" Then
            Dim ShangValueBid As String = ""
            Dim XiaValueBid As String = ""
            For i = 0 To dtabu.Rows.Count - 1
                ' Up: remember the bid of the row before the match and open it. When the match is
                ' the first row, nothing opens. Numbers are compared lower-cased.
                If zhang张 = sx上下.up Then
                    If dtabu.Rows(i).Item(ShuJuKuColName).ToString.ToLower = PanDuanValue Then
                        If ShangValueBid <> "" Then
                            Me.Edit(ShangValueBid, showFangFa)
                        End If
                        Exit Sub
                    Else
                        ShangValueBid = dtabu.Rows(i).Item(Table).ToString
                    End If
                Else
                    ' Down: once the match is seen, the next row is opened. When the match is the
                    ' last row, the loop ends with ShangValueBid equal to that last bid.
                    If ShangValueBid <> "" Then
                        XiaValueBid = dtabu.Rows(i).Item(Table).ToString
                        Me.Edit(XiaValueBid, showFangFa)
                        Exit Sub
                    Else
                        If dtabu.Rows(i).Item(ShuJuKuColName).ToString.ToLower = PanDuanValue Then
                            ShangValueBid = dtabu.Rows(i).Item(Table).ToString
                        End If
                    End If
                End If

            Next
            ' Reached when up finds no match, or down finds no match or ends at the last row. Up
            ' without a match opens the first row. Down opens the last row with a message only
            ' when that row is not already the matched one.
            If zhang张 = sx上下.up Then
                MsgBox("没有匹配值，打开第一张")
                Me.Edit(dtabu.Rows(0).Item(Table).ToString, showFangFa)
            Else
                If ShangValueBid.ToLower <> dtabu.Rows(dtabu.Rows.Count - 1).Item(Table).ToString.ToLower Then
                    MsgBox("没有匹配值，打开最后一张")
                    Me.Edit(dtabu.Rows(dtabu.Rows.Count - 1).Item(Table).ToString, showFangFa)
                End If
            End If
        Else
            ' Without a current number, for example when bid is not found, the last record in the
            ' order is opened.
            Me.Edit(dtabu.Rows(dtabu.Rows.Count - 1).Item(Table).ToString, showFangFa)
        End If
    End Sub


    ''' <summary>
    ''' Loads record bid into the grid for editing (可改) or browsing (只读). The returned string is
    ''' empty on success and otherwise holds SaveGuiZe.edit's message or a reason given here. Saved
    ''' columns come from SaveGuiZe.GBRow, and lookup display values come from the first row of the
    ''' join query. bqd is True again on every path that gets past the SaveGuiZe check.
    ''' </summary>
    Public Function Edit(ByVal bid As String, ByVal showFangFa As Edit显示方式) As String


        bqd = False
        If SaveGuiZe Is Nothing Then
            Exit Function
        End If

        ' A non-empty result from SaveGuiZe.edit is returned as the error. The join query below
        ' still runs before that check.
        Edit = SaveGuiZe.edit(bid)
        Dim dtab As New DataTable
        ' The join query is filtered to this bid with top 1, so drows holds that record with its
        ' lookup columns under the aliases built in GetLeftOuterJoinSQL.
        Dim SQL As String = GetLeftOuterJoinSQL(bid)
        Dim drows As DataRow

        Dim ADRI As Boolean = False
        If SQL <> "" Then
            dtab = gllei.GetDataTable(SQL)
            If dtab.Rows.Count > 0 Then
                drows = dtab.Rows(0)
                ADRI = True
            End If
        End If

        If Edit <> "" Then
            bqd = True
            Exit Function
        Else
            If ADRI = False Then
                bqd = True
                Edit = "视图表没有值"
                Exit Function
            End If

            If bGuanJianZi.Rows.Count = 0 Then
                bqd = True
                Edit = "没有字段字段，不可进行修改"
                Exit Function
            End If

            Dim i As Integer
            Dim r As Integer
            Dim c As Integer
            ' Only fields placed by SetGeShi are filled. 保存时的取值 "tag" (any case) sends the saved
            ' value to the Tag, anything else to the Text.
            For i = 0 To bGuanJianZi.Rows.Count - 1
                r = Val(bGuanJianZi.Rows(i).Item("row").ToString)
                c = Val(bGuanJianZi.Rows(i).Item("col").ToString)
                If r > 0 And c > 0 Then
                    Dim shuxing As String
                    shuxing = bGuanJianZi.Rows(i).Item("shuxing").ToString
                    Dim BstrCeT As String = bSxlei.GetPro单个属性(shuxing, "保存的数据库列")
                    Dim bstr As String = bSxlei.GetPro单个属性(shuxing, "保存时的取值")
                    Dim bstrS As String = bSxlei.GetPro单个属性(shuxing, "选择项目")
                    Dim bStr血协R As String = bSxlei.GetPro单个属性(shuxing, "项目附加内容")
                    Dim bsrtT As String = bSxlei.GetPro单个属性(shuxing, "选择时grid的text得到的项目列")
                    Dim bsrtG As String = bSxlei.GetPro单个属性(shuxing, "选择时grid的tag得到的项目列")
                    If BstrCeT <> "" Then
                        If bstr.ToLower = "tag" Then
                            G.Cell(r, c).Tag = SaveGuiZe.GBRow(BstrCeT)
                        Else
                            G.Cell(r, c).Text = SaveGuiZe.GBRow(BstrCeT)
                        End If
                    End If

                    ' For lookup fields, the joined value overrides what was just written. The
                    ' column name is 选择项目 & 项目附加内容 & the item column, the same alias pattern that
                    ' GetLeftOuterJoinSQL uses for its lookup columns.
                    If bstrS <> "" Then
                        If bsrtT <> "" Then
                            G.Cell(r, c).Text = drows.Item(bstrS & bStr血协R & bsrtT).ToString
                        End If

                        If bsrtG <> "" Then
                            G.Cell(r, c).Tag = drows.Item(bstrS & bStr血协R & bsrtG).ToString
                        End If

                    End If
                    ' Related fields named in 关联关键字字段 are written through SetGridTextOrTagForName
                    ' from the joined lookup columns listed in 关联关键字字段取值.
                    If Not bSxlei.GetPro单个属性(shuxing, "关联关键字字段") = "" Then
                        Dim shuxingColName As String = bSxlei.GetPro单个属性(shuxing, "关联关键字字段")

                        Dim QuShuZu As Integer = Me.gllei.ts.ZuShu(bSxlei.GetPro单个属性(shuxing, "关联关键字字段取值"))
                        Dim SaveCol As String = bSxlei.GetPro单个属性(shuxing, "关联关键字字段取值")
                        For j As Integer = 1 To QuShuZu
                            Me.SetGridTextOrTagForName(shuxingColName) = drows.Item(bstrS & bStr血协R & Me.gllei.ts.QuShu(SaveCol, j)).ToString
                        Next
                    End If
                End If

            Next

            '给修改状态设置

            lockGrid(showFangFa) '锁定不能修改的列

            '给模式设置
            If showFangFa = Edit显示方式.可改 Then
                Gb_MoShi = "修改"
            Else
                Gb_MoShi = "浏览"
            End If
            ' The bid is recorded only after a successful load, which is what lets save run in
            ' "修改" mode.
            bBid当前 = bid
            bqd = True
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Builds a SELECT that reads the save table together with a LEFT OUTER JOIN for every text
    ''' field that picks from a lookup list. Saved columns are aliased by field name, and lookup
    ''' columns by lookup name, extra condition and item column. It returns "" when there are no key
    ''' fields or no lookup fields. A non-empty BID restricts the query to that record with top 1.
    ''' </summary>
    Public Function GetLeftOuterJoinSQL(Optional ByVal BID As String = "") As String
        Dim dtab As New DataTable
        ' In-memory table with one row per lookup field. It holds that field's join settings so
        ' the SQL can be assembled in a second loop.
        dtab = Me.gllei.GetNewDateTableStrOrDouble新表("保存的表名,保存的数据库列,保存的账套列名,保存表主体列名,选择的项目,项目附加条件,项目附加条件数据列,项目列别名,项目所在表,要保存的项目列,要得到的项目所有列,项目账套列名,项目主体列名", "")
        Dim zhLie, zhuLie, TiaoJian As String
        Dim BaoCunSaveColu, BaoCunSaveText As String
        zhLie = ""
        zhuLie = ""
        TiaoJian = ""
        ' The rule's 特殊条件 parts 1 and 2 name the save table's account and subject columns, which
        ' are joined to the lookup's own account and subject columns.
        If Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件) <> "" Then
            zhLie = Me.gllei.ts.QuShu(Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件), 1)
            zhuLie = Me.gllei.ts.QuShu(Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件), 2)
            If gbtb特别条件 <> "" Then
                TiaoJian = Me.gllei.ts.QuShu(Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件), 3)
            End If

        End If
        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If
        BaoCunSaveColu = ""
        BaoCunSaveText = ""
        Dim drow As DataRow
        Dim MoBanBiaoTiTab As String = Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.Table)
        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
            Dim bbh As Boolean = False
            ' Only fields with texing exactly "文本" are considered for joins. A field whose texing
            ' is empty is treated as text elsewhere but gets no join here.
            If bGuanJianZi.Rows(i).Item("texing").ToString = "文本" Then
                If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择项目) <> "" Then
                    ' A lookup field needs a join only if something is read back from the lookup:
                    ' a Tag column, a Text column or related-field columns.
                    If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的tag得到的项目列) <> "" Or Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的text得到的项目列) <> "" Or Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.关联关键字字段取值) <> "" Then
                        bbh = True
                        drow = dtab.NewRow
                        drow.Item("选择的项目") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择项目)
                        drow.Item("项目附加条件") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.项目附加内容)
                        Dim ZhaoziDataData As New TongYong.TongYongData(drow.Item("选择的项目").ToString)
                        drow.Item("项目所在表") = ZhaoziDataData.Col(TongYong.TongYongData.sx属性.Table)
                        ' The join key on the lookup side is the column whose value is actually
                        ' saved, Tag or Text, following 保存时的取值.
                        If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.保存时的取值).ToLower = "tag" Then
                            drow.Item("要保存的项目列") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的tag得到的项目列)
                        Else
                            drow.Item("要保存的项目列") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的text得到的项目列)
                        End If

                        drow.Item("保存的数据库列") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.保存的数据库列)

                        ' 要得到的项目所有列 collects the Tag column, the Text column and the related-field
                        ' columns through gllei.ts.AddTextto串1中增加串2. Each of these becomes one
                        ' selected lookup column.
                        If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的tag得到的项目列) <> "" Then
                            drow.Item("要得到的项目所有列") = Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的tag得到的项目列)
                        End If
                        If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的text得到的项目列) <> "" Then
                            drow.Item("要得到的项目所有列") = Me.gllei.ts.AddTextto串1中增加串2(drow.Item("要得到的项目所有列").ToString, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.选择时grid的text得到的项目列))
                        End If
                        If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.关联关键字字段取值) <> "" Then
                            drow.Item("要得到的项目所有列") = Me.gllei.ts.AddTextto串1中增加串2(drow.Item("要得到的项目所有列").ToString, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.关联关键字字段取值))
                        End If

                        ' The lookup's own 特殊条件 names its account and subject columns. Part 3 is
                        ' used as the column for the extra condition, and only when the field has
                        ' one.
                        If ZhaoziDataData.Col(TongYong.TongYongData.sx属性.特殊条件) <> "" Then
                            drow.Item("项目账套列名") = Me.gllei.ts.QuShu(ZhaoziDataData.Col(TongYong.TongYongData.sx属性.特殊条件), 1)
                            drow.Item("项目主体列名") = Me.gllei.ts.QuShu(ZhaoziDataData.Col(TongYong.TongYongData.sx属性.特殊条件), 2)

                            If Me.gllei.ts.QuShu(ZhaoziDataData.Col(TongYong.TongYongData.sx属性.特殊条件), 3) <> "" Then
                                If drow.Item("项目附加条件").ToString <> "" Then
                                    drow.Item("项目附加条件数据列") = Me.gllei.ts.QuShu(ZhaoziDataData.Col(TongYong.TongYongData.sx属性.特殊条件), 3)
                                End If
                            End If
                        End If

                        ' One alias per wanted column, each being lookup name + extra condition +
                        ' column. For example lookup "A", no extra condition and columns x and y
                        ' give aliases Ax and Ay.
                        If drow.Item("要得到的项目所有列").ToString <> "" Then
                            Dim zhongshu As Integer = Me.gllei.ts.ZuShu(drow.Item("要得到的项目所有列").ToString)
                            For j As Integer = 1 To zhongshu
                                If drow.Item("项目列别名").ToString = "" Then
                                    drow.Item("项目列别名") = drow.Item("选择的项目").ToString + drow.Item("项目附加条件").ToString + Me.gllei.ts.QuShu(drow.Item("要得到的项目所有列").ToString, j)
                                Else
                                    drow.Item("项目列别名") = drow.Item("项目列别名").ToString + "," + drow.Item("选择的项目").ToString + drow.Item("项目附加条件").ToString + Me.gllei.ts.QuShu(drow.Item("要得到的项目所有列").ToString, j)
                                End If
                            Next
                        End If

                    End If
                End If

            Else
                ' Date fields also select their year, month and day columns, aliased as the field
                ' name followed by "年", "月" or "日".
                If bGuanJianZi.Rows(i).Item("texing").ToString = "日期" Then
                    If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.年保存的列) <> "" Then
                        BaoCunSaveColu = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveColu, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.年保存的列))
                        BaoCunSaveText = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveText, bGuanJianZi.Rows(i).Item("name").ToString & "年")
                    End If
                    If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.月保存的列) <> "" Then
                        BaoCunSaveColu = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveColu, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.月保存的列))
                        BaoCunSaveText = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveText, bGuanJianZi.Rows(i).Item("name").ToString & "月")
                    End If
                    If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.日保存的列) <> "" Then
                        BaoCunSaveColu = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveColu, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.日保存的列))
                        BaoCunSaveText = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveText, bGuanJianZi.Rows(i).Item("name").ToString & "日")
                    End If
                End If
            End If

            ' Every field with a save column, whether placed on the grid or not, adds table.column
            ' AS field name. AddTextTo串中无就增加 is used for both the column list and the alias list.
            If Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.保存的数据库列) <> "" Then
                BaoCunSaveColu = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveColu, Me.GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.保存的数据库列))
                BaoCunSaveText = Me.gllei.ts.AddTextTo串中无就增加(BaoCunSaveText, bGuanJianZi.Rows(i).Item("name").ToString)
            End If

            If bbh = True Then
                dtab.Rows.Add(drow)
            End If
        Next

        ' Without lookup fields no query is built, even though saved columns were collected.
        If dtab.Rows.Count = 0 Then
            Return ""
        End If

        Dim rlt As String = ""
        Dim rgbao As String = ""
        ' Column and alias lists are walked by the same index, so the nth column gets the nth
        ' alias.
        Dim shuzhu As Integer = Me.gllei.ts.ZuShu(BaoCunSaveColu)
        If shuzhu > 0 Then
            For i As Integer = 1 To shuzhu
                If rgbao = "" Then
                    rgbao = MoBanBiaoTiTab + "." + Me.gllei.ts.QuShu(BaoCunSaveColu, i) + " AS " + Me.gllei.ts.QuShu(BaoCunSaveText, i)
                Else
                    rgbao = rgbao + ", " + MoBanBiaoTiTab + "." + Me.gllei.ts.QuShu(BaoCunSaveColu, i) + " AS " + Me.gllei.ts.QuShu(BaoCunSaveText, i)
                End If
            Next
        End If
        Dim dzhi As String
        ' The save table is aliased by its own name, so every column reference can be written as
        ' table.column.
        dzhi = " " + MoBanBiaoTiTab + " " + MoBanBiaoTiTab + " "

        For i As Integer = 0 To dtab.Rows.Count - 1
            If dtab.Rows(i).Item("项目所在表").ToString <> "" Then
                ' The joined table's alias is lookup name + extra condition. Two fields with the
                ' same lookup and condition therefore give the same alias twice.
                dzhi = dzhi + "  LEFT OUTER JOIN   " + dtab.Rows(i).Item("项目所在表").ToString + " " + dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + " ON "
                Dim brst As String
                brst = ""
                ' ON conditions are added in order: shared account and subject columns, saved
                ' column equal to lookup key, extra condition column equal to the condition text,
                ' then the lookup's account and subject fixed to the current settings.
                If zhLie <> "" And dtab.Rows(i).Item("项目账套列名").ToString <> "" Then
                    brst = " " + MoBanBiaoTiTab + "." + zhLie + " =  " & dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目账套列名").ToString
                End If
                If zhuLie <> "" And dtab.Rows(i).Item("项目主体列名").ToString <> "" Then
                    If brst = "" Then
                        brst = " " + MoBanBiaoTiTab + "." + zhuLie + " =  " & dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目主体列名").ToString
                    Else
                        brst = brst + " and   " + MoBanBiaoTiTab + "." + zhuLie + " =  " & dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目主体列名").ToString
                    End If
                End If
                If dtab.Rows(i).Item("要保存的项目列").ToString <> "" And dtab.Rows(i).Item("保存的数据库列").ToString <> "" Then
                    If brst = "" Then
                        brst = " " + MoBanBiaoTiTab + "." + dtab.Rows(i).Item("保存的数据库列").ToString + " =  " & dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("要保存的项目列").ToString
                    Else
                        brst = brst + " and " + MoBanBiaoTiTab + "." + dtab.Rows(i).Item("保存的数据库列").ToString + " =  " & dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("要保存的项目列").ToString
                    End If
                End If
                If dtab.Rows(i).Item("项目附加条件数据列").ToString <> "" And dtab.Rows(i).Item("项目附加条件").ToString <> "" Then
                    If brst <> "" Then
                        brst = brst + " and  " + dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目附加条件数据列").ToString + " = '" + dtab.Rows(i).Item("项目附加条件").ToString + "'"
                    Else
                        brst = dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目附加条件数据列").ToString + " = '" + dtab.Rows(i).Item("项目附加条件").ToString + "'"
                    End If
                End If
                If dtab.Rows(i).Item("项目账套列名").ToString <> "" Then
                    If brst = "" Then
                        brst = dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目账套列名").ToString + "='" & gllei.gShezhi公设置.G_zhangTao & "'"
                    Else
                        brst = brst + " and " + dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目账套列名").ToString + "='" & gllei.gShezhi公设置.G_zhangTao & "'"
                    End If
                End If

                If dtab.Rows(i).Item("项目主体列名").ToString <> "" Then
                    If brst = "" Then
                        brst = dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目主体列名").ToString + "='" & gllei.gShezhi公设置.G_ZhuTi & "'"
                    Else
                        brst = brst + " and " + dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + dtab.Rows(i).Item("项目主体列名").ToString + "='" & gllei.gShezhi公设置.G_ZhuTi & "'"
                    End If
                End If

                dzhi = dzhi + brst
                ' Lookup columns are appended after the saved columns. Each is read from the join
                ' alias and named with the alias from 项目列别名.
                If dtab.Rows(i).Item("项目列别名").ToString <> "" Then
                    Dim shuzu As Integer = Me.gllei.ts.ZuShu(dtab.Rows(i).Item("项目列别名").ToString)
                    For j As Integer = 1 To shuzu
                        rgbao = rgbao + "," + dtab.Rows(i).Item("选择的项目").ToString + dtab.Rows(i).Item("项目附加条件").ToString + "." + Me.gllei.ts.QuShu(dtab.Rows(i).Item("要得到的项目所有列").ToString, j) + " AS " + Me.gllei.ts.QuShu(dtab.Rows(i).Item("项目列别名").ToString, j)
                    Next
                End If
            End If
        Next
        ' The base WHERE comes from BsaveSQL through SaveGuiZe.bty.GetWhereSqlForOr.
        GetLeftOuterJoinSQL = "select " + rgbao + " FROM " + dzhi + " where " + Me.SaveGuiZe.bty.GetWhereSqlForOr(Me.BsaveSQL)
        If BID <> "" Then
            ' With a BID, top 1 and an equality on the rule's Bid column, quotes doubled, limit
            ' the result to that record.
            GetLeftOuterJoinSQL = "select top 1 " + rgbao + " FROM " + dzhi + " where " + Me.SaveGuiZe.bty.GetWhereSqlForOr(Me.BsaveSQL, " and " + MoBanBiaoTiTab + "." + Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.Bid) + "='" + Replace(BID, "'", "''") + "'")
        End If
        Return GetLeftOuterJoinSQL
    End Function

    ''' <summary>
    ''' 只读 locks every cell except the header row and column. 可改 unlocks only the placed key fields,
    ''' and other cells keep whatever Locked state they already had.
    ''' </summary>
    Private Sub lockGrid(ByVal fh方法 As Edit显示方式)


        If fh方法 = Edit显示方式.只读 Then
            Dim r, c As Integer
            For r = 1 To G.Rows - 1
                For c = 1 To G.Cols - 1
                    G.Cell(r, c).Locked = True
                Next
            Next
        ElseIf fh方法 = Edit显示方式.可改 Then '锁定不能修改的列
            If bGuanJianZi.Rows.Count > 0 Then
                Dim i As Integer
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                        G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Locked = False
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the 编号规则 property of the first field whose texing is "编号", or "" when there are no
    ''' fields.
    ''' </summary>
    Private Function Getbh编号键字() As String
        Dim bGuanJianZigz As String = ""
        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If
        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
            If bGuanJianZi.Rows(i).Item("texing").ToString = "编号" Then
                bGuanJianZigz = bGuanJianZi.Rows(i).Item("shuxing").ToString
                Exit For
            End If
        Next

        Return bSxlei.GetPro单个属性(bGuanJianZigz, "编号规则")

    End Function

    ''' <summary>
    ''' Lists the Bids of 编号 fields whose number depends on the changed field, so they can be
    ''' recomputed. A field counts when one of its 规则关键字 columns equals a save column of the changed
    ''' field. For a date field those save columns include its year, month and day columns.
    ''' Comparison is case-insensitive, and duplicates are not added twice.
    ''' </summary>
    Public Function PanDuan相关编号(ByVal ChageCellBid As String, ByVal guanlian As gl关联) As String

        PanDuan相关编号 = ""
        If ChageCellBid = "" Then
            Return ""
        End If
        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If
        Dim bGuiZe, bStr As String
        Dim tab() As String
        Dim i, j, y, zushu As Integer
        bGuiZe = GetSuXing(ChageCellBid, clas属性读写.sx属性.保存的数据库列)
        bGuiZe = bGuiZe.ToLower
        ' For example, a date field that saves year into nian makes any number field whose rule
        ' contains nian a dependant.
        If gllei.FindTabGetColtext(bGuanJianZi, "bid", ChageCellBid, "texing") = "日期" Then
            bGuiZe = gllei.ts.AddTextTo串中无就增加(bGuiZe, GetSuXing(ChageCellBid, clas属性读写.sx属性.年保存的列).ToLower)
            bGuiZe = gllei.ts.AddTextTo串中无就增加(bGuiZe, GetSuXing(ChageCellBid, clas属性读写.sx属性.月保存的列).ToLower)
            bGuiZe = gllei.ts.AddTextTo串中无就增加(bGuiZe, GetSuXing(ChageCellBid, clas属性读写.sx属性.日保存的列).ToLower)

        End If

        zushu = 0
        If bGuiZe <> "" Then

            zushu = gllei.ts.ZuShu(bGuiZe)
            ' tab is filled from index 1, matching the 1-based QuShu calls, and slot 0 stays
            ' unused.
            ReDim tab(zushu)
            For i = 1 To zushu
                tab(i) = gllei.ts.QuShu(bGuiZe, i)
            Next
        End If

        For i = 0 To bGuanJianZi.Rows.Count - 1
            Select Case guanlian
                Case gl关联.bh编号
                    If zushu > 0 Then
                        If bGuanJianZi.Rows(i).Item("texing").ToString = "编号" Then
                            bStr = GetSuXing(bGuanJianZi.Rows(i).Item("Bid").ToString, clas属性读写.sx属性.规则关键字)
                            If bStr <> "" Then
                                Dim zushu1 As Integer = gllei.ts.ZuShu(bStr)
                                For j = 1 To zushu1
                                    For y = 1 To zushu
                                        If tab(y) = gllei.ts.QuShu(bStr, j).ToLower Then
                                            PanDuan相关编号 = gllei.ts.AddTextTo串中无就增加(PanDuan相关编号, bGuanJianZi.Rows(i).Item("Bid").ToString)
                                        End If
                                    Next
                                Next
                            End If
                        End If
                    End If

                ' The gs公式 option matches but does nothing, so it always returns "".
                Case gl关联.gs公式

            End Select

        Next

    End Function


    ''' <summary>
    ''' Writes the grid back into SaveGuiZe and calls its update. Placed fields copy their cell
    ''' value, and date fields also split into year, month and day columns. Unplaced fields receive
    ''' special values, fixed values and the extra condition values. The update's message is
    ''' returned, and an empty message switches the mode to "修改".
    ''' </summary>
    Public Function save() As String
        '保存表单

        save = ""
        If SaveGuiZe Is Nothing Then
            Exit Function
        End If
        If bGuanJianZi.Rows.Count = 0 Then
            save = "没有定义关键字段！"
            Exit Function
        End If

        ' A record can only be saved as a change after Edit set bBid当前. The message returned in
        ' that case is the only effect, and the mode itself is not changed.
        If Gb_MoShi = "修改" Then
            If bBid当前 = "" Then
                save = "修改模式中，没有可修改的内容,模式改为增加"
                Exit Function
            End If
        End If
        If Gb_MoShi = "浏览" Then
            save = ("浏览模式不可以进行保存！")
            Exit Function
        End If
        Dim i As Integer
        Dim sname As String
        Dim writer_shu, sSharename As String
        For i = 0 To bGuanJianZi.Rows.Count - 1
            sname = bGuanJianZi.Rows(i).Item("shuxing").ToString

            sSharename = bSxlei.GetPro单个属性(sname, "保存的数据库列")
            writer_shu = bGuanJianZi.Rows(i).Item("texing").ToString
            If writer_shu = "" Then
                writer_shu = "文本"

            End If
            Dim rw, cl As Integer
            rw = Val(bGuanJianZi.Rows(i).Item("row").ToString)
            cl = Val(bGuanJianZi.Rows(i).Item("col").ToString)
            ' Fields with no grid position are handled in the Else branch, where their values come
            ' from settings, not from the grid.
            If rw > 0 And cl > 0 Then
                If writer_shu = "日期" Then
                    Dim nianR, yueR, riR As String
                    nianR = bSxlei.GetPro单个属性(sname, "年保存的列")
                    yueR = bSxlei.GetPro单个属性(sname, "月保存的列")
                    riR = bSxlei.GetPro单个属性(sname, "日保存的列")
                    ' The cell value, Tag or Text per 保存时的取值, is converted to Date once for each
                    ' part. If the conversion fails, the remaining parts are skipped and the
                    ' columns keep their previous values.
                    If Me.GetGrid分取值内容(rw, cl, bSxlei.GetPro单个属性(sname, "保存时的取值")) <> "" Then
                        Dim bdte As Date
                        Try

                            If nianR <> "" Then
                                bdte = Me.GetGrid分取值内容(rw, cl, bSxlei.GetPro单个属性(sname, "保存时的取值"))
                                Me.SaveGuiZe.GBRow(nianR) = bdte.Year
                            End If
                            If yueR <> "" Then
                                bdte = Me.GetGrid分取值内容(rw, cl, bSxlei.GetPro单个属性(sname, "保存时的取值"))
                                Me.SaveGuiZe.GBRow(yueR) = bdte.Month
                            End If
                            If riR <> "" Then
                                bdte = Me.GetGrid分取值内容(rw, cl, bSxlei.GetPro单个属性(sname, "保存时的取值"))
                                Me.SaveGuiZe.GBRow(riR) = bdte.Day
                            End If
                        Catch ex As Exception

                        End Try
                    Else
                        Try
                            If nianR <> "" Then
                                Me.SaveGuiZe.GBRow(nianR) = ""
                            End If
                            If yueR <> "" Then
                                Me.SaveGuiZe.GBRow(yueR) = ""
                            End If
                            If riR <> "" Then
                                Me.SaveGuiZe.GBRow(riR) = ""
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                End If
                ' The full save column is written for every placed field. Date values go through
                ' gllei.ts.DateToZhengChang得到正常日期 first, and a failure there leaves the column
                ' unchanged. Empty cells write "".
                If sSharename <> "" Then
                    Dim bqz As String
                    bqz = Me.GetGrid分取值内容(rw, cl, bSxlei.GetPro单个属性(sname, "保存时的取值"))
                    If writer_shu = "日期" Then
                        If bqz <> "" Then
                            Try
                                Me.SaveGuiZe.GBRow(sSharename) = Me.gllei.ts.DateToZhengChang得到正常日期(bqz)

                            Catch ex As Exception
                            End Try
                        Else
                            Me.SaveGuiZe.GBRow(sSharename) = ""
                        End If

                    Else
                        If bqz <> "" Then
                            Me.SaveGuiZe.GBRow(sSharename) = bqz
                        Else
                            Me.SaveGuiZe.GBRow(sSharename) = ""
                        End If
                    End If
                End If
            Else
                ' Everything below, including 固定值 and the extra condition values, runs only for
                ' unplaced fields that have a 特殊值.
                If Not Me.bSxlei.GetPro单个属性(sname, "特殊值") = "" Then
                    Dim csh As String = bSxlei.GetPro单个属性(sname, "特殊值")
                    If Not csh = "" Then
                        ' "账套号" and "主体号" write the current settings, and "随机号" writes
                        ' gllei.ts.GetRnd生成随机字符 called with the current time, 6 and "0". Other 特殊值
                        ' values write nothing here.
                        Select Case csh
                            Case "账套号"
                                Me.SaveGuiZe.GBRow(sSharename) = gllei.gShezhi公设置.G_zhangTao
                            Case "主体号"
                                Me.SaveGuiZe.GBRow(sSharename) = gllei.gShezhi公设置.G_ZhuTi

                            Case "随机号"
                                Me.SaveGuiZe.GBRow(sSharename) = gllei.ts.GetRnd生成随机字符(Date.Now, 6, "0")

                        End Select
                    End If
                    ' A 固定值 is written after the 特殊值, so it wins when both are set.
                    Dim Fzbl As String = Me.bSxlei.GetPro单个属性(sname, "固定值")
                    If Fzbl <> "" Then
                        Me.SaveGuiZe.GBRow(sSharename) = Fzbl
                    End If

                    '把从模板的特殊条件附加内容处得到的信息写入表
                    Dim strr As String = Me.SaveGuiZe.Col(TongYong.TongYongData.sx属性.特殊条件)
                    If Not strr = "" Then
                        If Me.gbtb特别条件 <> "" Then
                            Dim cdtj As Integer = Me.gllei.ts.ZuShu(Me.gbtb特别条件)
                            Dim strr0 As Integer = Me.gllei.ts.ZuShu(strr)
                            ' The extra condition values fill the last parts of 特殊条件. For example,
                            ' 4 parts and 2 values give cha = 2, so parts 3 and 4 receive values 1
                            ' and 2. Nothing is written unless there are more parts than values.
                            Dim cha As Integer = strr0 - cdtj
                            If strr0 - cdtj > 0 Then
                                Dim jj As Integer
                                For jj = 1 To cdtj
                                    Me.SaveGuiZe.GBRow(Me.gllei.ts.QuShu(strr, jj + cha)) = Me.gllei.ts.QuShu(Me.gbtb特别条件, jj)
                                Next
                            End If
                        End If

                    End If
                End If
            End If
        Next
        ' An empty result from update counts as success and leaves the form in "修改" mode; any
        ' message puts it back in "增加" mode.
        Dim uT As String = SaveGuiZe.update
        If uT = "" Then
            Gb_MoShi = "修改"
        Else
            Gb_MoShi = "增加"
        End If
        save = uT
        Exit Function
    End Function
    ''' <summary>
    ''' Reads the value a field would save, for use in numbering filters. With the default option a
    ''' text field returns Tag or Text per 保存时的取值 and other types return Text. With n年, y月 or r日
    ''' only a date field answers, with that part of its Text as a number string, or "" when the
    ''' cell is empty.
    ''' </summary>
    Public Function GetZhiForBid要保存于数据库(ByVal bid As String, Optional ByVal shuxing As save值forShuXing = save值forShuXing.s保存于数据库列) As String

        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If
        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
            If bGuanJianZi.Rows(i).Item("bid").ToString = bid Then
                If Val(bGuanJianZi.Rows(i).Item("row").ToString) > 0 And Val(bGuanJianZi.Rows(i).Item("col").ToString) > 0 Then
                    If shuxing = save值forShuXing.s保存于数据库列 Then
                        ' texing is compared as stored, so a field with empty texing falls to the
                        ' Text branch even when 保存时的取值 is "tag".
                        If bGuanJianZi.Rows(i).Item("texing") = "文本" Then
                            If bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "保存时的取值").ToLower = "tag" Then
                                Return G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Tag
                            Else
                                Return G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text
                            End If

                        Else
                            Return G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text
                        End If

                    Else
                        If bGuanJianZi.Rows(i).Item("texing") = "日期" Then
                            If G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text = "" Then
                                Return ""
                            Else
                                ' Converting the Text to Date throws if the cell holds text that
                                ' is not a date.
                                Select Case shuxing
                                    Case save值forShuXing.n年
                                        Dim bdte As Date
                                        bdte = G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text
                                        Return bdte.Year
                                    Case save值forShuXing.y月
                                        Dim bdte As Date
                                        bdte = G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text
                                        Return bdte.Month
                                    Case save值forShuXing.r日
                                        Dim bdte As Date
                                        bdte = G.Cell(Val(bGuanJianZi.Rows(i).Item("row").ToString), Val(bGuanJianZi.Rows(i).Item("col").ToString)).Text
                                        Return bdte.Day
                                    Case Else

                                End Select
                            End If

                        End If


                    End If

                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Selects which value GetZhiForBid要保存于数据库 returns: the cell value for the save column, or the
    ''' year, month or day of a date cell.
    ''' </summary>
    Public Enum save值forShuXing
        s保存于数据库列 = 0
        n年 = 1
        y月 = 2
        r日 = 3
    End Enum

    ''' <summary>
    ''' Produces the next number from existing rows. bxtab is changed in place: trimmed and sorted.
    ''' The number is passed to gllei.ts.BuZu with ShuZiBu and HaoWei and prefixed with HaoQianBu.
    ''' An empty table starts at "1".
    ''' </summary>
    Public Function GetBianHao自动编号(ByVal bxtab As DataTable, ByVal BianHaolie As String, ByVal BuZuOrTianBu As BuOrTian填补, Optional ByVal HaoQianBu As String = "", Optional ByVal ShuZiBu As String = "0", Optional ByVal HaoWei As Integer = 5) As String
        GetBianHao自动编号 = ""
        If bxtab Is Nothing Then
            Return ""
        End If
        If bxtab.Rows.Count = 0 Then
            Return HaoQianBu & gllei.ts.BuZu("1", ShuZiBu, HaoWei)
        End If

        Dim i, cjxzb, r As Integer
        ' Only with a prefix are stored numbers cut to their last HaoWei characters. For example
        ' "AB00012" with HaoWei 5 becomes "00012", which is read as 12. Without a prefix the full
        ' stored value goes through Val.
        If HaoQianBu <> "" Then
            cjxzb = HaoWei '有编号前文本时，只取后面的编号位数
        End If
        If cjxzb > 0 Then
            For i = 0 To bxtab.Rows.Count - 1
                bxtab.Rows(i).Item(BianHaolie) = Microsoft.VisualBasic.Right(bxtab.Rows(i).Item(BianHaolie).ToString, HaoWei)
            Next

        End If

        ' The steps below rely on rows being in ascending order of the number column after this
        ' call.
        bxtab = gllei.ToDataTabDesc(bxtab, BianHaolie, "ASC")

        ' z追加 takes the value of the last row plus 1. For example 1, 2, 4 gives 5.
        If BuZuOrTianBu = BuOrTian填补.z追加 Then
            GetBianHao自动编号 = HaoQianBu & gllei.ts.BuZu(Trim(Str(Val(bxtab.Rows(bxtab.Rows.Count - 1).Item(BianHaolie).ToString) + 1)), ShuZiBu, HaoWei)
        ElseIf BuZuOrTianBu = BuOrTian填补.t填补 Then
            ' t填补 walks upward and stops at the first jump of more than 1. For example 1, 2, 4
            ' passes 1 and 2 with r ending at 2, sees 4 − 2 = 2, and returns 3. A series starting
            ' at 3 returns 1.
            r = 0
            For i = 0 To bxtab.Rows.Count - 1
                If Val(bxtab.Rows(i).Item(BianHaolie).ToString) - r > 1 Then
                    r = r + 1
                    GetBianHao自动编号 = HaoQianBu & gllei.ts.BuZu(Trim(Str(r)), ShuZiBu, HaoWei)
                    Exit For
                Else
                    r = Val(bxtab.Rows(i).Item(BianHaolie).ToString)
                End If

            Next
            ' With no gap, the number after the largest is returned, the same as 追加.
            If GetBianHao自动编号 = "" Then
                GetBianHao自动编号 = HaoQianBu & gllei.ts.BuZu(Trim(Str(r + 1)), ShuZiBu, HaoWei)
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads one property of the field with Bid GJZ by mapping the enum value to the property name
    ''' passed to bSxlei.GetPro单个属性. The first matching Bid answers. An enum value with no Case here
    ''' makes the lookup return "".
    ''' </summary>
    Public Function GetSuXing(ByVal GJZ As String, ByVal sx As clas属性读写.sx属性) As String
        GetSuXing = ""
        If GJZ = "" Then
            Return ""
        End If
        If bGuanJianZi.Rows.Count = 0 Then
            Return ""
        End If

        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
            If GJZ = bGuanJianZi.Rows(i).Item("Bid").ToString Then
                Select Case sx
                    Case clas属性读写.sx属性.保存的数据库列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "保存的数据库列")

                    Case clas属性读写.sx属性.Celltype
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "Celltype")
                    Case clas属性读写.sx属性.保存时的取值
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "保存时的取值")
                    Case clas属性读写.sx属性.编号规则
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "编号规则")

                    Case clas属性读写.sx属性.编号计算公式
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "编号计算公式")
                    Case clas属性读写.sx属性.编号位数
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "编号位数")
                    Case clas属性读写.sx属性.关键字计算公式
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "关键字计算公式")

                    Case clas属性读写.sx属性.关联关键字字段
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "关联关键字字段")
                    Case clas属性读写.sx属性.关联关键字字段取值
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "关联关键字字段取值")
                    Case clas属性读写.sx属性.日期格式
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "日期格式")

                    Case clas属性读写.sx属性.项目附加内容
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "项目附加内容")

                    Case clas属性读写.sx属性.小数位数
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "小数位数")

                    Case clas属性读写.sx属性.选择时grid的tag得到的项目列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "选择时grid的tag得到的项目列")

                    Case clas属性读写.sx属性.选择时grid的text得到的项目列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "选择时grid的text得到的项目列")

                    Case clas属性读写.sx属性.选择项目
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "选择项目")
                    Case clas属性读写.sx属性.用户可修改
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "用户可修改")
                    Case clas属性读写.sx属性.日期初始显示
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "日期初始显示")
                    Case clas属性读写.sx属性.数字编号前文本
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "数字编号前文本")
                    Case clas属性读写.sx属性.规则关键字
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "规则关键字")
                    Case clas属性读写.sx属性.年保存的列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "年保存的列")
                    Case clas属性读写.sx属性.月保存的列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "月保存的列")
                    Case clas属性读写.sx属性.日保存的列
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "日保存的列")
                    Case clas属性读写.sx属性.编号方法
                        Return bSxlei.GetPro单个属性(bGuanJianZi.Rows(i).Item("shuxing").ToString, "编号方法")
                    Case Else

                End Select

            End If
        Next
    End Function


    ''' <summary>
    ''' Opens the lookup picker for a button cell using that field's 选择项目 and 项目附加内容, starting from
    ''' the cell's current Text. The chosen row fills the cell's Text and Tag from the configured
    ''' columns, and SetGuanLian then fills related fields. A missing column is reported with a
    ''' message box ending in text or tag.
    ''' </summary>
    Private Sub G_ButtonClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles G.ButtonClick
        Dim xzlei As SelectGet

        Dim ZHxmzu As String = Me.GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.选择项目)
        Dim xmFJTJ As String = Me.GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.项目附加内容)

        xzlei = New SelectGet(ZHxmzu, xmFJTJ)
        Dim Showr As Boolean = True
        If Showr = True Then
            ' A Nothing result, such as a cancelled choice, leaves the cell and related fields
            ' untouched.
            Dim GetLie0 As DataRow = xzlei.Show(Me.G.Cell(e.Row, e.Col).Text, SelectGet.Get方法.show)

            If Not GetLie0 Is Nothing Then
                Dim text, tag, gl_bdbid, gl_bdLieName As String
                text = GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.选择时grid的text得到的项目列)
                tag = GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.选择时grid的tag得到的项目列)
                If text <> "" Then
                    Try
                        G.Cell(e.Row, e.Col).Text = GetLie0.Item(text).ToString
                    Catch ex As Exception
                        MsgBox(Err.Description & "  ，text")
                    End Try

                End If
                If tag <> "" Then
                    Try
                        Me.G.Cell(e.Row, e.Col).Tag = GetLie0.Item(tag).ToString
                    Catch ex As Exception
                        MsgBox(Err.Description & "   ，tag")
                    End Try

                End If
                gl_bdLieName = GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.关联关键字字段)
                gl_bdbid = GetGridShuXing(e.Row, e.Col, clas属性读写.sx属性.关联关键字字段取值)
                Me.SetGuanLian(gl_bdLieName, gl_bdbid, GetLie0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns the Bid of the first field placed at row r and column c, or "" for positions 0 or
    ''' cells without a field.
    ''' </summary>
    Private Function GetGridBid(ByVal r As Integer, ByVal c As Integer) As String
        GetGridBid = ""
        Dim i As Integer
        If r > 0 And c > 0 Then
            If bGuanJianZi.Rows.Count > 0 Then
                For i = 0 To bGuanJianZi.Rows.Count - 1
                    If Val(bGuanJianZi.Rows(i).Item("row").ToString) = r And Val(bGuanJianZi.Rows(i).Item("col").ToString) = c Then
                        Return bGuanJianZi.Rows(i).Item("bid").ToString
                    End If
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Lookups in bGuanJianZi by Bid or by name through gllei.FindTabGetColtext. SetGuanLian uses
    ''' the name form to find related cells.
    ''' </summary>
    Private Function GettabLeiForBid(ByVal GuanJianBid As String, ByVal GetLie As String) As String
        GettabLeiForBid = gllei.FindTabGetColtext(bGuanJianZi, "Bid", GuanJianBid, GetLie)
    End Function
    Private Function GettabLeiForName(ByVal GuanJianName As String, ByVal GetLie As String) As String
        GettabLeiForName = gllei.FindTabGetColtext(bGuanJianZi, "name", GuanJianName, GetLie)
    End Function

    ''' <summary>
    ''' Property lookup by grid position: the first field placed at (r, c) is resolved to its Bid,
    ''' then read through GetSuXing. Cells without a field give "".
    ''' </summary>
    Public Function GetGridShuXing(ByVal r As Integer, ByVal c As Integer, ByVal sx As clas属性读写.sx属性) As String

        GetGridShuXing = ""

        If bGuanJianZi.Rows.Count > 0 Then
            For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                If Int(Val(bGuanJianZi.Rows(i).Item("row").ToString)) = r And Int(Val(bGuanJianZi.Rows(i).Item("col").ToString)) = c Then
                    Return GetSuXing(bGuanJianZi.Rows(i).Item("bid").ToString, sx)
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Same position lookup, returning the field's type from GetLie类型 converted to a string.
    ''' </summary>
    Public Function GetGridLeixing(ByVal r As Integer, ByVal c As Integer) As String
        GetGridLeixing = ""
        If bGuanJianZi.Rows.Count > 0 Then
            For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                If Int(Val(bGuanJianZi.Rows(i).Item("row").ToString)) = r And Int(Val(bGuanJianZi.Rows(i).Item("col").ToString)) = c Then
                    Return GetLie类型(bGuanJianZi.Rows(i).Item("bid").ToString)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns the bGuanJianZi row itself for the cell, or Nothing when no field is placed there.
    ''' </summary>
    Private Function GetdataRowforgrid(ByVal r As Integer, ByVal c As Integer) As DataRow
        GetdataRowforgrid = Nothing
        If bGuanJianZi.Rows.Count > 0 Then
            For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                If Int(Val(bGuanJianZi.Rows(i).Item("row").ToString)) = r And Int(Val(bGuanJianZi.Rows(i).Item("col").ToString)) = c Then
                    Return bGuanJianZi.Rows(i)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Reacts to the user changing a cell while bqd is True. Clearing a cell also clears its Tag. A
    ''' text field with a lookup has its typed text resolved to a lookup row, and then every number
    ''' field depending on this cell is recomputed.
    ''' </summary>
    Private Sub G_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles G.CellChange
        If bqd = True Then
            ' bqd goes False at once, so cell writes made by this handler are not processed again
            ' as user changes.
            bqd = False
            If G.Cell(e.Row, e.Col).Text = "" Then
                G.Cell(e.Row, e.Col).Tag = ""

                bqd = True
                Exit Sub
            End If


            Dim dr As DataRow = Me.GetdataRowforgrid(e.Row, e.Col)
            Dim dczr As String
            Dim shuju, sqz, sshuxing_xzsx_gdzhsq As String
            Dim ex_szz As SelectGet
            If dr Is Nothing = True Then
                bqd = True
                Exit Sub
            End If
            ' Only text fields react here. Date, 数学 and 编号 changes go straight to the number
            ' recompute.
            If dr.Item("texing").ToString = "文本" Then
                dczr = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "选择项目")
                If dczr <> "" Then
                    shuju = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "项目附加内容")
                    sqz = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "选择时grid的text得到的项目列")
                    sshuxing_xzsx_gdzhsq = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "选择时grid的tag得到的项目列")
                    ex_szz = New SelectGet("", "")
                    ex_szz = New SelectGet(dczr, shuju)
                    If ex_szz Is Nothing Then
                        G.Cell(e.Row, e.Col).Text = ""
                        G.Cell(e.Row, e.Col).Tag = ""
                        bqd = True
                        Exit Sub
                    Else
                        If sqz <> "" Or sshuxing_xzsx_gdzhsq <> "" Then
                            ' getRow resolves the typed text to a single lookup row. The cell is
                            ' then rewritten with the configured Text and Tag columns, so typed
                            ' input takes the same values as a picker choice.
                            Dim GetLie0 As DataRow = ex_szz.Show(G.Cell(e.Row, e.Col).Text, SelectGet.Get方法.getRow)
                            If Not GetLie0 Is Nothing Then
                                If sqz <> "" Then
                                    G.Cell(e.Row, e.Col).Text = GetLie0.Item(sqz).ToString
                                End If
                                If sshuxing_xzsx_gdzhsq <> "" Then
                                    G.Cell(e.Row, e.Col).Tag = GetLie0.Item(sshuxing_xzsx_gdzhsq).ToString
                                End If


                                Dim gl_bdbid, gl_bdLieName As String
                                gl_bdLieName = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "关联关键字字段")
                                gl_bdbid = Me.bSxlei.GetPro单个属性(dr.Item("shuxing").ToString, "关联关键字字段取值")
                                ' bqd is True only while related fields are written, so any
                                ' CellChange raised by those writes is handled; it goes back to
                                ' False before the recompute.
                                bqd = True
                                Me.SetGuanLian(gl_bdLieName, gl_bdbid, GetLie0)
                                bqd = False
                            Else
                                ' Text that matches no lookup row is cleared together with its
                                ' Tag, and the handler returns without recomputing numbers.
                                G.Cell(e.Row, e.Col).Text = ""
                                G.Cell(e.Row, e.Col).Tag = ""
                                bqd = True
                                Exit Sub

                            End If
                        End If
                    End If
                End If
            ElseIf dr.Item("texing").ToString = "日期" Then

            ElseIf dr.Item("texing").ToString = "数学" Then


            ElseIf dr.Item("texing").ToString = "编号" Then

            End If

            ' Each dependent number field is recomputed from the grid's current values and written
            ' back by Bid.
            Dim Bqz As String = PanDuan相关编号(GetGridBid(e.Row, e.Col), gl关联.bh编号)
            If Bqz <> "" Then
                Dim cl As Integer = Me.gllei.ts.ZuShu(Bqz)
                For i As Integer = 1 To cl
                    Me.SetGridTextForBid(gllei.ts.QuShu(Bqz, i), TextOrTag.Text) = Me.BianHao计算编号且执行(gllei.ts.QuShu(Bqz, i))
                Next
            End If
            bqd = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a multi-line description of what save would write, one block per key field, joined
    ''' with gllei.ts.H回车. It returns "" without a template rule and a fixed message when there are
    ''' no fields.
    ''' </summary>
    Public Function Getfz赋值信息()
        If browgz Is Nothing Then
            Return ""
        End If
        If browgz.Item("guizi").ToString = "" Then
            Return ""
        End If
        If bGuanJianZi.Rows.Count = 0 Then
            Return "没有进行字段设置"
        End If
        Dim AllI As String = ""
        Dim getI As String = ""

        For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
            getI = GetsxAndzhi得到一个字段的内容(bGuanJianZi.Rows(i))
            If getI <> "" Then
                If AllI = "" Then
                    AllI = getI
                Else
                    AllI = AllI & gllei.ts.H回车 & getI
                End If

            End If
        Next
        Return AllI
    End Function
    ''' <summary>
    ''' Returns the cell's Tag when qz取值 is "tag" in any case, and its Text otherwise. Empty or
    ''' unknown settings read Text.
    ''' </summary>
    Private Function GetGrid分取值内容(ByVal r As String, ByVal c As Integer, ByVal qz取值 As String) As String
        If qz取值.ToLower = "tag" Then
            Return G.Cell(r, c).Tag
        Else
            Return G.Cell(r, c).Text
        End If

    End Function
    ''' <summary>
    ''' Describes one field as "column = value" lines. Date fields add year, month and day lines,
    ''' and empty cells or missing columns get a bracketed note. Unplaced fields describe their 特殊值
    ''' or 固定值 without reading the grid.
    ''' </summary>
    Private Function GetsxAndzhi得到一个字段的内容(ByVal row As DataRow) As String
        Dim r, c As Integer
        Dim res As String = ""
        r = Val(row.Item("row").ToString)
        c = Val(row.Item("col").ToString)

        If r > 0 And c > 0 Then
            Dim csh As String = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "保存的数据库列")
            Dim qz取值 As String = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "保存时的取值")
            ' res is still empty when this branch starts, so the save column line, or its note, is
            ' always the first line.
            If row.Item("texing").ToString = "日期" Then
                If csh <> "" Then
                    If res = "" Then
                        If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                            res = csh & " = " & Me.GetGrid分取值内容(r, c, qz取值)
                        Else
                            res = csh & " (单元格: """ & row.Item("name").ToString & """ 中无值)"
                        End If
                    Else
                        If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                            res = res & gllei.ts.H回车 & csh & " = " & Me.GetGrid分取值内容(r, c, qz取值)
                        Else
                            res = res & gllei.ts.H回车 & csh & " (单元格: """ & row.Item("name").ToString & """中无值)"
                        End If
                    End If
                Else
                    If res = "" Then
                        res = "(字段: """ & row.Item("name").ToString & """ 无对应的数据列)"
                    Else
                        res = res & gllei.ts.H回车 & "(字段:" & row.Item("name").ToString & "无对应的数据列)"
                    End If
                End If
                ' The year, month and day lines use CDate on the cell value. A value that will not
                ' convert drops that line without a note.
                csh = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "年保存的列")

                If csh <> "" Then
                    If res = "" Then
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Year
                            Else
                                res = csh & "  (单元格中无值)"
                            End If

                        Catch ex As Exception

                        End Try

                    Else
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = res & gllei.ts.H回车 & csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Year
                            Else
                                res = res & gllei.ts.H回车 & csh & " (单元格中无值)"
                            End If

                        Catch ex As Exception

                        End Try

                    End If
                End If
                csh = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "月保存的列")
                If csh <> "" Then

                    If res = "" Then
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Month
                            Else
                                res = csh & " (单元格中无值)"
                            End If

                        Catch ex As Exception

                        End Try
                    Else
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = res & gllei.ts.H回车 & csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Month

                            Else
                                res = res & gllei.ts.H回车 & csh & " (单元格中无值)"
                            End If

                        Catch ex As Exception

                        End Try

                    End If

                End If
                csh = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "日保存的列")
                If csh <> "" Then

                    If res = "" Then
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Day

                            Else
                                res = csh & " (单元格中无值) "

                            End If


                        Catch ex As Exception

                        End Try
                    Else
                        Try
                            If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                                res = res & gllei.ts.H回车 & csh & " = " & CDate(Me.GetGrid分取值内容(r, c, qz取值)).Day

                            Else
                                res = res & gllei.ts.H回车 & csh & " (单元格中无值) "

                            End If


                        Catch ex As Exception

                        End Try

                    End If

                End If


            Else
                ' csh here still holds the save column read before the type check.
                If csh <> "" Then
                    If res = "" Then
                        If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then

                            res = csh & " = " & Me.GetGrid分取值内容(r, c, qz取值)
                        Else
                            res = csh & " (类型""" & row.Item("texing").ToString & """ 单元格中无值)"

                        End If
                    Else
                        If Me.GetGrid分取值内容(r, c, qz取值) <> "" Then
                            res = res & gllei.ts.H回车 & csh & " = " & Me.GetGrid分取值内容(r, c, qz取值)
                        Else
                            res = res & gllei.ts.H回车 & csh & " (类型""" & row.Item("texing").ToString & """ 单元格中无值)"

                        End If
                    End If

                Else
                    If res = "" Then
                        res = "(字段: """ & row.Item("name").ToString & """ 无对应的数据列)"
                    Else
                        res = res & gllei.ts.H回车 & "(字段:""" & row.Item("name").ToString & """ 无对应的数据列)"
                    End If
                End If
            End If
        Else

            ' Unplaced fields: "账套号" and "主体号" show the current setting, "bid号" and "随机号" show
            ' only the column, and other 特殊值 values note that the template has no cell for the
            ' field.
            Dim bcsjlie As String = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "保存的数据库列")
            Dim bcsh As String = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "特殊值")
            Dim gdz As String = Me.bSxlei.GetPro单个属性(row.Item("shuxing").ToString, "固定值")
            Dim Rstr As String = ""

            If bcsjlie <> "" Then
                If bcsh <> "" Then
                    If bcsh = "账套号" Then
                        Rstr = bcsjlie & " = " & gllei.gShezhi公设置.G_zhangTao & " （模板中没有设置该字段: """ & row.Item("name").ToString & """）"
                    ElseIf bcsh = "主体号" Then
                        Rstr = bcsjlie & " = " & gllei.gShezhi公设置.G_ZhuTi & " （模板中没有设置该字段: """ & row.Item("name").ToString & """）"
                    ElseIf bcsh = "bid号" Then
                        Rstr = bcsjlie & " (bid号: """ & row.Item("name").ToString & """)"

                    ElseIf bcsh = "随机号" Then
                        Rstr = bcsjlie & " (随机号: """ & row.Item("name").ToString & """)"

                    Else
                        Rstr = bcsjlie & " （模板中没有设置该字段: """ & row.Item("name").ToString & """ ）"
                    End If

                End If
                ' A 固定值 line is added after the 特殊值 line, mirroring save, where the fixed value
                ' overwrites the special one.
                If gdz <> "" Then
                    If Rstr = "" Then
                        Rstr = bcsjlie & " = " & gdz & " (指定了固定值)"
                    Else
                        Rstr = Rstr & gllei.ts.H回车 & bcsjlie & " = " & gdz & " (指定了固定值)"
                    End If

                End If
            Else
                ' A field with neither a cell nor a save column gets only a note.
                Rstr = " （模板中没有设置该字段: """ & row.Item("name").ToString & """ ，也没有对应的保存数据列）"
            End If
            If res = "" Then
                res = Rstr
            Else
                res = res & gllei.ts.H回车 & Rstr
            End If


        End If

        Return res
    End Function
    ''' <summary>
    ''' Copies lookup columns into related fields. jlgl lists targets as "name" or "name.tag", and
    ''' bxshujulie lists source columns in the same order, so the nth target receives the nth
    ''' column. A Nothing row clears the targets, and nothing happens unless both lists are
    ''' non-empty.
    ''' </summary>
    Private Sub SetGuanLian(ByVal jlgl As String, ByVal bxshujulie As String, ByVal bxrow As DataRow)
        Dim empty As Boolean = False
        If jlgl <> "" And bxshujulie <> "" Then
            If bxrow Is Nothing = True Then
                empty = True
            End If
            Dim shu0, shu As Integer
            Dim str, str0, guanlian As String
            shu0 = gllei.ts.ZuShu(jlgl)
            Dim gz0 As New TextSet.ZhiFu任意字符分段(".")
            For shu = 1 To shu0
                str = gllei.ts.QuShu(jlgl, shu)
                ' The part after "." selects Tag when it is "tag" in any case. When it is missing,
                ' Text is used.
                str0 = gz0.QuShu(str, 2).ToLower
                If str0 = "" Then
                    str0 = "text"
                End If
                ' The target's position comes from its field name. Int(Val()) turns a missing
                ' field into 0, which the position check below rejects.
                Dim rr As Integer = Int(Val(GettabLeiForName(gz0.QuShu(str, 1), "row")))
                Dim ccc As Integer = Int(Val(GettabLeiForName(gz0.QuShu(str, 1), "col")))
                guanlian = gllei.ts.QuShu(bxshujulie, shu)
                If guanlian <> "" Then
                    ' Targets must be beyond row 1 and column 1, stricter than elsewhere, so a
                    ' related field placed in the first data row or column is never written.
                    If rr > 1 And ccc > 1 Then
                        If str0 = "tag" Then
                            ' A column missing from the lookup row throws, and the error is
                            ' discarded, leaving that target unchanged.
                            Try
                                If empty = False Then
                                    Me.G.Cell(rr, ccc).Tag = bxrow.Item(guanlian).ToString
                                Else
                                    Me.G.Cell(rr, ccc).Tag = ""
                                End If

                            Catch ex As Exception

                            End Try
                        Else
                            Try
                                If empty = False Then
                                    Me.G.Cell(rr, ccc).Text = bxrow.Item(guanlian).ToString
                                Else
                                    Me.G.Cell(rr, ccc).Text = ""
                                End If

                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Numbering method for GetBianHao自动编号: z追加 continues after the largest number, t填补 reuses the
    ''' first gap.
    ''' </summary>
    Public Enum BuOrTian填补
        z追加 = 0
        t填补 = 1
    End Enum

    ''' <summary>
    ''' Chooses whether SetGridTextForBid writes a cell's Text or its Tag.
    ''' </summary>
    Public Enum TextOrTag
        Text = 0
        tag = 1
    End Enum

    ''' <summary>
    ''' Edit and lockGrid use 可改 to unlock key fields and set "修改", and 只读 to lock the whole grid
    ''' and set "浏览".
    ''' </summary>
    Public Enum Edit显示方式
        可改 = 0
        只读 = 1
    End Enum


    ''' <summary>
    ''' When the user enters a 数学 field, that whole grid column's DecimalLength is set from the
    ''' field's 小数位数. An empty setting gives 0 through Val. This only happens while bqd is True.
    ''' </summary>
    Private Sub G_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles G.RowColChange
        If bqd = True Then
            If bGuanJianZi.Rows.Count > 0 Then
                For i As Integer = 0 To bGuanJianZi.Rows.Count - 1
                    If (Int(Val(bGuanJianZi.Rows(i).Item("row").ToString)) = e.Row And Int(Val(bGuanJianZi.Rows(i).Item("col").ToString)) = e.Col) Then
                        If Me.GetLie类型(bGuanJianZi.Rows(i).Item("bid").ToString) = clas属性读写.lx类型.s数学 Then
                            G.Column(e.Col).DecimalLength = Val(GetSuXing(bGuanJianZi.Rows(i).Item("bid").ToString, clas属性读写.sx属性.小数位数))
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Relation kinds for PanDuan相关编号. Only bh编号 produces results.
    ''' </summary>
    Public Enum gl关联
        bh编号 = 0
        gs公式 = 1
    End Enum


    ''' <summary>
    ''' Direction for UPOpen上张下张: up opens the record before the current one in number order, down
    ''' the one after.
    ''' </summary>
    Public Enum sx上下
        up = 0
        down = 1
    End Enum

End Class
