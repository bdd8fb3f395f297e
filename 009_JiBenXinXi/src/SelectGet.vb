' Builds and reads the settings behind grid item selection and column property editing. SelectGet
' wraps a TongYong.TongYongData lookup. Its constructor calls setTongYong, which swaps in the
' named item's settings and prepends conditions built from the current G_zhangTao, G_ZhuTi and an
' optional sub-item name to that lookup's 保存的数据库列 filter. Show and GetRowForbid then query the
' lookup, and its Text_tag修改 event is passed on to callers. TeBieWhere特别列分析 builds the same kind
' of conditions for a caller-given column list and where clause. clas属性读写 lays out a name/value
' property grid by column type, packs and unpacks its pairs as one string, and reads a single
' property out of such a string.
Imports gl
Imports FlexCell
Imports System.Windows.Forms

Public Class SelectGet
    '1、 资金计划选择
    '2、成本管理账户
    Enum xm项目
        zj资金计划选择     '资金计划
        cb成本管理账户     '成本管理账户
        bm部门选择         '部门(具体部门的选择)
        ks客商 '客商名称
        ksdq客商地区
        xm自定义项目
        Kong空
        qt其它
        nian年 ''保存列仅为一
        yue月
    End Enum

    ''' <summary>
    ''' Chooses how Show finds a row: show goes through Gty.ShowForm, getRow through
    ''' Gty.FindTextToRow.
    ''' </summary>
    Enum Get方法
        show
        getRow
    End Enum


    ''' <summary>
    ''' Raised with the same arguments whenever Gty raises its own Text_tag修改.
    ''' </summary>
    Public Event Text_tag修改(ByVal NewTag As String, ByVal oldtag As String)

    ''' <summary>
    ''' Declared WithEvents so that Gty_Text_tag修改 can forward its event; setTongYong may replace
    ''' the object this field holds.
    ''' </summary>
    Public WithEvents Gty As TongYong.TongYongData
    Dim gllei As gl.gl
    ''' <summary>
    ''' Gty starts as a blank lookup; setTongYong puts the named item's settings in its place.
    ''' </summary>
    Sub New(Optional ByVal qt其它项目名称 As String = "", Optional ByVal zx子项名 As String = "")
        Gty = New TongYong.TongYongData("")
        ' gllei must exist before the call below, because setTongYong reads G_zhangTao and G_ZhuTi
        ' and calls gllei.ts through it.
        gllei = New gl.gl(True)
        setTongYong(Gty, qt其它项目名称, zx子项名)
    End Sub
    ''' <summary>
    ''' With an empty qt其它项目名称 nothing changes. Otherwise BXty is replaced by a new lookup for that
    ''' name, its 选择项目 may be filled in, and conditions on the 关联关键字字段 columns are prepended to its
    ''' filter. Because BXty is ByRef, the caller's variable ends up holding the new lookup.
    ''' </summary>
    Public Sub setTongYong(ByRef BXty As TongYong.TongYongData, Optional ByVal qt其它项目名称 As String = "", Optional ByVal zx子项名 As String = "")
        Dim ssLeix As String, zhi As String
        Dim ShuZu数量 As Integer
        If qt其它项目名称 <> "" Then
            ''zx子项名是子项目的情况如：账套体系名
            zx子项名 = gllei.ts.QuKongQian(zx子项名)
            ''设置类型
            Dim BiaoJiSheZhi As New TongYong.TongYongData(qt其它项目名称)
            ' The lookup is the named item's settings; what follows adds its conditions to them.
            BXty = BiaoJiSheZhi
            ''不可输入
            If qt其它项目名称 = "公共标记设置" Then
                ' Only the sub-item "账套报表体系名称" under "公共标记设置" is special-cased: 选择项目 is set to 4
                ' and 项目附加内容 to that same name. Other sub-items keep the loaded settings.
                Select Case zx子项名
                    Case "账套报表体系名称"
                        BXty.Col(TongYong.TongYongData.sx属性.选择项目) = 4 ''后台标记设置
                        BXty.Col(TongYong.TongYongData.sx属性.项目附加内容) = "账套报表体系名称"
                End Select
            End If
            ''flxgrid选择时保存值
            If BXty.Col(TongYong.TongYongData.sx属性.选择项目) = "" And zx子项名 = "" Then
                ' This runs only when 选择项目 is still empty and no sub-item is given. What gllei.R
                ' returns for G_zhangTao, "编码规则", the item name and "zhi1" becomes 选择项目, unless it
                ' is empty.
                ssLeix = gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", qt其它项目名称, "zhi1")
                '' 保存类型
                If ssLeix <> "" Then
                    BXty.Col(TongYong.TongYongData.sx属性.选择项目) = ssLeix
                End If
            ElseIf zx子项名 <> "" Then
                '与资金计划无关的其它多附加的可能性
            End If
            ''BxGrid数据过滤条件
            zhi = BXty.Col(TongYong.TongYongData.sx属性.关联关键字字段)
            ' An empty 关联关键字字段 skips filtering entirely. Without a sub-item, piece 1 is matched to
            ' G_zhangTao and, if there are more pieces, piece 2 to G_ZhuTi. With a sub-item, the
            ' sub-item goes on the last piece matched, and a single-piece value is used whole as
            ' the column.
            If zhi <> "" Then
                ShuZu数量 = gllei.ts.ZuShu(zhi)
                If zx子项名 = "" Then
                    If ShuZu数量 = 1 Then
                        ssLeix = zhi & "='" & gllei.gShezhi公设置.G_zhangTao & "'"
                    Else
                        ssLeix = gllei.ts.QuShu(zhi, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & gllei.ts.QuShu(zhi, 2) & "='" & gllei.gShezhi公设置.G_ZhuTi & "'"
                    End If
                Else
                    If ShuZu数量 = 1 Then
                        ssLeix = zhi & "='" & zx子项名 & "'"
                    ElseIf ShuZu数量 = 2 Then
                        ' For example, pieces "Zt" and "Xm" with sub-item "S1" give Zt='current
                        ' G_zhangTao' and Xm='S1'.
                        ssLeix = gllei.ts.QuShu(zhi, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & gllei.ts.QuShu(zhi, 2) & "='" & zx子项名 & "'"
                    Else
                        ssLeix = gllei.ts.QuShu(zhi, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & gllei.ts.QuShu(zhi, 2) & "='" & gllei.gShezhi公设置.G_ZhuTi & "' and " & gllei.ts.QuShu(zhi, 3) & "='" & zx子项名 & "'"
                    End If
                End If
                ' An existing filter with no "=" in it counts as holding no condition and is
                ' overwritten. A filter that has one is kept after the new conditions, so "a=1"
                ' becomes "new conditions and a=1".
                zhi = BXty.Col(TongYong.TongYongData.sx属性.保存的数据库列)
                '检测是否重复加载此where
                If zhi = "" Then
                    BXty.Col(TongYong.TongYongData.sx属性.保存的数据库列) = ssLeix
                ElseIf InStr(zhi, "=") < 1 Then
                    BXty.Col(TongYong.TongYongData.sx属性.保存的数据库列) = ssLeix
                Else
                    BXty.Col(TongYong.TongYongData.sx属性.保存的数据库列) = ssLeix & " and " & zhi
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds conditions on the columns in tb特别列名 by the same piece rules as setTongYong, prefixing
    ''' each column with TabName and a dot when TabName is given. The result is joined in front of
    ''' Yuan原where. The where comes back unchanged when tb特别列名 is empty or zx子项名 has more than one
    ''' piece.
    ''' </summary>
    Function TeBieWhere特别列分析(ByVal tb特别列名 As String, ByVal Yuan原where As String, Optional ByVal zx子项名 As String = "", Optional ByVal TabName As String = "") As String
        Dim dm As String, shu As Integer
        Dim ZuShu As Integer, ss As String
        If TabName <> "" Then
            TabName = TabName & "."
        End If
        dm = tb特别列名
        ' shu counts the pieces of the sub-item name; only a count of at most one leads into the
        ' filter building.
        shu = gllei.ts.ZuShu(zx子项名)
        If shu <= 1 Then
            If dm <> "" Then
                ZuShu = gllei.ts.ZuShu(dm)
                If zx子项名 = "" Then
                    If ZuShu = 1 Then
                        ' For example, column "Zt" with TabName "t" and no sub-item gives
                        ' t.Zt='current G_zhangTao'.
                        ss = TabName & dm & "='" & gllei.gShezhi公设置.G_zhangTao & "'"
                    Else
                        ss = TabName & gllei.ts.QuShu(dm, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & TabName & gllei.ts.QuShu(dm, 2) & "='" & gllei.gShezhi公设置.G_ZhuTi & "'"
                    End If
                Else
                    If ZuShu = 1 Then
                        ss = TabName & dm & "='" & zx子项名 & "'"
                    ElseIf ZuShu = 2 Then
                        ss = TabName & gllei.ts.QuShu(dm, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & TabName & gllei.ts.QuShu(dm, 2) & "='" & zx子项名 & "'"
                    Else
                        ss = TabName & gllei.ts.QuShu(dm, 1) & "='" & gllei.gShezhi公设置.G_zhangTao & "' and " & TabName & gllei.ts.QuShu(dm, 2) & "='" & gllei.gShezhi公设置.G_ZhuTi & "' and " & TabName & gllei.ts.QuShu(dm, 3) & "='" & zx子项名 & "'"
                    End If
                End If
                '检测是否重复加载此where
                Dim zhi As String
                zhi = Yuan原where
                ' Same merge rule as setTongYong: a where without "=" is dropped, otherwise it is
                ' kept after the new conditions with " and ".
                If zhi = "" Then
                    Yuan原where = ss
                ElseIf InStr(zhi, "=") < 1 Then
                    Yuan原where = ss
                Else
                    Yuan原where = ss & " and " & zhi
                End If
            End If
        End If

        If shu > 1 Then

        End If
        Return Yuan原where
    End Function
    ''' <summary>
    ''' 使GRid不能改变。经试验，不刷新进行修改，基本不改变
    ''' </summary>
    Public Function GetRowForbid(ByVal bid As String) As DataRow

        ' Delegates to the current Gty, so the row comes from whichever lookup setTongYong left
        ' there.
        Return Gty.GetRowForBid(bid)
    End Function

    ''' <summary>
    ''' Returns whatever row the chosen Gty call returns, or Nothing when Gty is Nothing.
    ''' </summary>
    Function Show(ByVal FindText As String, Optional ByVal GetFangFa As Get方法 = Get方法.show) As DataRow
        If Not Gty Is Nothing Then
            ''获取显示的行
            If GetFangFa = Get方法.show Then
                Return Gty.ShowForm(FindText)
            Else
                Return Gty.FindTextToRow(FindText)
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Re-raises the event with the same new and old tags, so callers can handle it on SelectGet
    ''' without reaching into Gty.
    ''' </summary>
    Private Sub Gty_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles Gty.Text_tag修改
        RaiseEvent Text_tag修改(NewTag, oldtag)
    End Sub
End Class
Public Class clas属性读写

    ''' <summary>
    ''' Every property name that WShuXingName writes into column 1 of the grid is a member here.
    ''' </summary>
    Enum sx属性 '保存的数据库列名，也是表头啦
        ''文本 日期 数学 编号
        保存的数据库列
        保存时的取值
        Celltype  ''日期，数学，编号的特殊Celltype ,当为编码时撤销 " 编号的CellType是固定的:编码 "
        选择项目
        项目附加内容
        选择时grid的text得到的项目列
        选择时grid的tag得到的项目列
        关联关键字字段
        关联关键字字段取值
        关键字计算公式
        '日期
        日期格式
        '数学
        小数位数
        '编号
        编号规则
        编号位数
        编号方法
        用户可修改  ''编号可修改的？
        编号计算公式
        日期初始显示
        数字编号前文本
        规则关键字
        年保存的列 ''当设置多个时或多个的选择
        月保存的列
        日保存的列
        特殊值
        固定值
    End Enum
    ''用于动态单元格格式设置
    Enum lx类型
        w文本
        r日期
        s数学
        b编号

    End Enum
    ''' <summary>
    ''' Used only by the RorWGrid setter, to find the row whose 属性名称 column holds a given name.
    ''' </summary>
    Dim bgset As New SetGrid.SetGrid
    Public SXty As New TongYong.TongYongData("")
    Sub New(ByVal Guize As String)
        ' Replaces the instance made by the field initializer. SXty ends up on 存储规则关键字表, filtered
        ' to one guizename, with single quotes in Guize doubled so the name stays inside the SQL
        ' literal.
        SXty = New TongYong.TongYongData("存储规则关键字表")
        SXty.Col(TongYong.TongYongData.sx属性.保存的数据库列) = "guizename='" & Replace(Guize, "'", "''") & "'"
    End Sub
    ''获取单个属性
    ReadOnly Property GetPro单个属性(ByVal sx总属性 As String, ByVal proname属性名 As String) As String
        Get
            Dim sss As String = ""
            Dim strT As String
            ' Parses the format the RorWGrid getter produces: pairs are split by ";;%#", and each
            ' name is split from its value by "&*5#". Names compare case-insensitively and the
            ' first match wins. The result is "" when either argument is empty or the name is
            ' absent. For example, "小数位数&*5#2;;%#编号位数&*5#4" with "编号位数" returns "4".
            If proname属性名 <> "" And sx总属性 <> "" Then
                Dim zf1 As New TextSet.ZhiFu任意字符分段(";;%#")
                Dim zf2 As New TextSet.ZhiFu任意字符分段("&*5#")
                Dim sjsu As Integer = zf1.ZuShu(sx总属性)

                For I As Integer = 1 To sjsu
                    strT = zf1.QuShu(sx总属性, I)
                    If proname属性名.ToLower = zf2.QuShu(strT, 1).ToLower Then
                        sss = zf2.QuShu(strT, 2)
                        Exit For
                    End If
                Next
            End If
            Return sss
        End Get
    End Property
    Default Property RorWGrid(ByVal g As FlexCell.Grid) As String
        Get
            Dim zhi As String = ""
            ' Row 0 is the header, so reading starts at row 1. Rows with an empty name in column 1
            ' are left out, and each value is column 2's text. Rows (A, 1) and (B, empty) give
            ' "A&*5#1;;%#B&*5#".
            If g.Rows > 1 Then
                For I As Integer = 1 To g.Rows - 1
                    If g.Cell(I, 1).Text <> "" Then
                        If zhi = "" Then
                            zhi = g.Cell(I, 1).Text & "&*5#" & g.Cell(I, 2).Text
                        Else
                            zhi = zhi & ";;%#" & g.Cell(I, 1).Text & "&*5#" & g.Cell(I, 2).Text
                        End If

                    End If
                Next
            End If
            Return zhi
        End Get
        Set(ByVal value As String)
            ' Does nothing on a grid that has only a header row. Column 2 is cleared first, so
            ' properties missing from value end up empty instead of keeping old text.
            If g.Rows > 1 Then
                Dim zf1 As New TextSet.ZhiFu任意字符分段(";;%#")
                Dim zf2 As New TextSet.ZhiFu任意字符分段("&*5#")

                If value = "" Then
                    For I As Integer = 1 To g.Rows - 1
                        g.Cell(I, 2).Text = ""

                    Next
                Else
                    For I As Integer = 1 To g.Rows - 1
                        g.Cell(I, 2).Text = ""
                    Next
                    Dim shu As Integer = zf1.ZuShu(value)
                    Dim str As String, h As Integer
                    For I As Integer = 1 To shu
                        str = zf1.QuShu(value, I)
                        If str <> "" Then
                            ' Pairs whose name has no row under 属性名称 are skipped, since h is then
                            ' not above 0; empty segments are skipped as well.
                            h = bgset.FindTextForRow(g, "属性名称", zf2.QuShu(str, 1), True)
                            If h > 0 Then
                                g.Cell(h, 2).Text = zf2.QuShu(str, 2)
                            End If
                        End If
                    Next

                End If
            End If

        End Set
    End Property
    ''根据类型
    Sub WShuXingName(ByVal Grid2 As FlexCell.Grid, ByVal LieXing As Integer)
        ' The grid is set to 3 columns and 20 rows and gets its header texts. Each known LieXing
        ' then cuts the row count to its number of properties plus the header. A LieXing other
        ' than 1 to 4 keeps 20 rows, and this method fills none of them.
        Grid2.Cols = 3
        Grid2.Rows = 20
        Grid2.Cell(0, 1).Text = "属性名称"
        Grid2.Cell(0, 2).Text = "值"
        ' Column 1 holds the name that RorWGrid reads back and its setter looks up; each Tag holds
        ' the help text for that property.
        If LieXing = 1 Then '文本
            Grid2.Rows = 13
            Grid2.Cell(1, 1).Text = "保存的数据库列"
            Grid2.Cell(1, 1).Tag = "保存的数据库列：用于执行保存时，该字段数据保存于存储规则 指定的表里的指定数据库中的列。"
            Grid2.Cell(2, 1).Text = "保存时的取值"
            Grid2.Cell(2, 1).Tag = "保存时的取值：在保存时，是取text的值，还是tag的值。也会因""选择项目""的不同自动发生改变"
            Grid2.Cell(3, 1).Text = "Celltype"
            Grid2.Cell(3, 1).Tag = "Celltype:指定grid中的单元格类型，是下拉菜单，还是按键。"
            Grid2.Cell(4, 1).Text = "选择项目"
            Grid2.Cell(4, 1).Tag = "选择项目：是否要进行项目的选择，如单位选择等。该项目选择，有时会自动影响celltype的值。"
            Grid2.Cell(5, 1).Text = "项目附加内容"
            Grid2.Cell(5, 1).Tag = "项目附加内容：选择项目是主名称，如果要进行明细项目选择或是公共标记设置，要进行明细项选择。"
            Grid2.Cell(6, 1).Text = "选择时grid的text得到的项目列"
            Grid2.Cell(6, 1).Tag = "选择时grid的text得到的项目列：选择完成后，要返回的在grid.cell.text中显示的 项目中的数据库里的列。"
            Grid2.Cell(7, 1).Text = "选择时grid的tag得到的项目列"
            Grid2.Cell(7, 1).Tag = "选择时grid的tag得到的项目列：选择完成后，要返回的在grid.cell.tag中显示的 项目中的数据库里的列。"
            Grid2.Cell(8, 1).Text = "关联关键字字段"
            Grid2.Cell(8, 1).Tag = "关联关键字字段：在选择后，与之相关的信息内容，可以显示在其它的关键字字段中，改变其内容。可以是多个关键字字段，用逗号,进行分开。显示特性默认为text，要改变特性，可以在关联关键字字段后，加点再加text或tag。如 单价字段.text，金额字段.tag"
            Grid2.Cell(9, 1).Text = "关联关键字字段取值"
            Grid2.Cell(9, 1).Tag = "关联关键字字段取值：在选择后，与之相关的信息内容，在其它关键字字段中要显示的本资选择时数据库列的内容，多个可以用,逗号分开。显示特性默认为text，要改变特性，可以在关联关键字字段后，加点再加text或tag。"
            Grid2.Cell(10, 1).Text = "特殊值"  ''2013-11-9
            Grid2.Cell(10, 1).Tag = "指定账套、主体等特定保存的值，优先值为第一(前题是不可以设置在模板中)。"
            Grid2.Cell(11, 1).Text = "固定值"
            Grid2.Cell(11, 1).Tag = "保存的数据库列 = 固定值 ；指定后优先级在 特殊值之后(前题是不可以设置在模板中)。"
            Grid2.Cell(12, 1).Text = "关键字计算公式"
            Grid2.Cell(12, 1).Tag = "关键字计算公式:在没有指定选择项目时，可以指定公式，这里也可以设置函数。"

        End If
        ' Date type: eight properties, including separate columns for year, month and day.
        If LieXing = 2 Then '日期
            Grid2.Rows = 9
            Grid2.Cell(1, 1).Text = "保存的数据库列"
            Grid2.Cell(1, 1).Tag = "保存的数据库列：用于执行保存时，该字段数据保存于存储规则 指定的表里的指定数据库中的列。"
            Grid2.Cell(2, 1).Text = "年保存的列"
            Grid2.Cell(2, 1).Tag = "选择日期字段在增加时，是否进行显示，及显示的内容。"
            Grid2.Cell(3, 1).Text = "月保存的列"
            Grid2.Cell(3, 1).Tag = "选择日期字段在增加时，是否进行显示，及显示的内容。"
            Grid2.Cell(4, 1).Text = "日保存的列"
            Grid2.Cell(4, 1).Tag = "选择日期字段在增加时，是否进行显示，及显示的内容。"
            Grid2.Cell(5, 1).Text = "保存时的取值"
            Grid2.Cell(5, 1).Tag = "保存时的取值：在保存时，是取text的值，还是tag的值。也会因""选择项目""的不同自动发生改变"
            Grid2.Cell(6, 1).Text = "Celltype"
            Grid2.Cell(6, 1).Tag = "Celltype:指定grid中的单元格类型，是下拉菜单，还是按键。"
            Grid2.Cell(7, 1).Text = "日期格式"
            Grid2.Cell(7, 1).Tag = "保存的数据库列:日期保存的数据库列"
            Grid2.Cell(8, 1).Text = "日期初始显示"
            Grid2.Cell(8, 1).Tag = "选择日期字段在增加时，是否进行显示，及显示的内容。"
        End If
        ' Number type: four properties, among them the decimal places.
        If LieXing = 3 Then '数学
            Grid2.Rows = 5
            Grid2.Cell(1, 1).Text = "保存的数据库列"
            Grid2.Cell(1, 1).Tag = "保存的数据库列：用于执行保存时，该字段数据保存于存储规则 指定的表里的指定数据库中的列。"
            Grid2.Cell(2, 1).Text = "保存时的取值"
            Grid2.Cell(2, 1).Tag = "保存时的取值：在保存时，是取text的值，还是tag的值。也会因""选择项目""的不同自动发生改变"
            Grid2.Cell(3, 1).Text = "小数位数"
            Grid2.Cell(3, 1).Tag = "指定小数位数"
            Grid2.Cell(4, 1).Text = "关键字计算公式"
            Grid2.Cell(4, 1).Tag = "关键字计算公式:在没有指定选择项目时，可以指定公式，这里也可以设置函数。"
        End If
        ' Numbering type: eight properties covering the rule, digit count, editability, formula,
        ' prefix text and key field.
        If LieXing = 4 Then '编号
            Grid2.Rows = 9
            Grid2.Cell(1, 1).Text = "保存的数据库列"
            Grid2.Cell(1, 1).Tag = "保存的数据库列：用于执行保存时，该字段数据保存于存储规则 指定的表里的指定数据库中的列。"
            Grid2.Cell(2, 1).Text = "保存时的取值"
            Grid2.Cell(2, 1).Tag = "保存时的取值：在保存时，是取text的值，还是tag的值。也会因""选择项目""的不同自动发生改变"
            Grid2.Cell(3, 1).Text = "编号规则"
            Grid2.Cell(3, 1).Tag = "指定编号规则"
            Grid2.Cell(4, 1).Text = "编号位数"
            Grid2.Cell(4, 1).Tag = "编号的位数"
            '2013-11-27添加用户编号可修改项
            Grid2.Cell(5, 1).Text = "用户可修改"
            Grid2.Cell(5, 1).Tag = "用户是否可以修改，不选默认为可以。"
            Grid2.Cell(6, 1).Text = "编号计算公式"
            Grid2.Cell(6, 1).Tag = "自于指定函数(系统内置)，对编号进行计算。（主要是指定关键字段的名称，用于决定编号分类）"
            Grid2.Cell(7, 1).Text = "数字编号前文本"
            Grid2.Cell(7, 1).Tag = "数字编号前的文本，默认为字。"
            Grid2.Cell(8, 1).Text = "规则关键字"
            Grid2.Cell(8, 1).Tag = "编号的关键字，这里指定的是数据库中的字段名称。在实际操作中，当关键字段的值发生改变时，编号命令自动进行执行。"
        End If
    End Sub

    ''' <summary>
    ''' Returns the Guize_Key rows whose guizename equals GuanJianName, with single quotes doubled;
    ''' an empty name returns Nothing without any query.
    ''' </summary>
    Function GetGuanJianZi(ByVal GuanJianName As String) As DataTable
        Dim gllei As New gl.gl(True)
        If GuanJianName <> "" Then
            Return gllei.GetDataTable("select * from Guize_Key where guizename='" & Replace(GuanJianName, "'", "''") & "'")

        End If
        Return Nothing
    End Function
End Class
