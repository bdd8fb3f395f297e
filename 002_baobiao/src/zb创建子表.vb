' A form for creating a new table from a template row. On load it puts the current year, month,
' day and quarter from the shared settings into the condition grid, and fills an empty 核算主体 cell
' with the current entity name. It then proposes a table name and rebuilds that name each time a
' grid cell changes. The caller sets MoBanRow before showing the form. After it closes, the caller
' reads gyes for the accepted name and GtiaoJian for the condition string. The bqd flag keeps the
' cell-change handler silent until Load has filled the grid.
Imports System.Data.OleDb
Imports FlexCell
Imports TextSet
Imports baobiao.JiBenXinXi
Imports gl
Public Class zb创建子表
    ''' <summary>
    ''' Must be set before the form loads, because Load reads its bianhao, name, quanxian,
    ''' tiaoJianxiangmu and Shuoming columns without checking.
    ''' </summary>
    Public MoBanRow As DataRow
    ''' <summary>
    ''' Receives TextBox1's text only after the save button passes every check, so it stays Nothing
    ''' if the form is cancelled.
    ''' </summary>
    Public gyes As String
    ''' <summary>
    ''' Supplies the shared settings (user, year, month, day, entity name) and the string helpers
    ''' under ts that the whole form relies on.
    ''' </summary>
    Private gllei As New gl.gl(True)

    Private Sub zb创建子表_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "新建" & MoBanRow("bianhao").ToString & " " & MoBanRow("name").ToString & " 的新表"
        '-----------查询用户设置保存的条件 默认保存条件
        Dim xx As New TextSet.XMLfast类似(MoBanRow("quanxian").ToString, "|<|>|#|;", "|#>>")

        Dim glbaocun As String

        glbaocun = xx.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)

        '---------初始化grid1的设置
        Dim xiangmutogrid As New JiBenXinXi.XiangMuToGrid项目在grid中(Grid1, MoBanRow("tiaoJianxiangmu").ToString, glbaocun)
        Me.Grid1.LockButton = True
        Me.Grid1.ComboBox(0).Locked = True

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '用gl表的数据填写条件和名称  年月日都要处理 
        '因为如果默认的设置是3月31号，选择6月再点新建时，需要改变月为6月
        '为了方便先将年月设置为默认的设置
        ' 要随GRID的改变而改变
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '需要改变grid1的值
        Dim gn As Integer
        Dim tm As String
        Dim mztiaojian As String
        Dim mzmingcheng As String
        mztiaojian = ""
        mzmingcheng = ""

        If Me.Grid1.Rows > 1 Then
            For gn = 1 To Grid1.Rows - 1
                If Me.Grid1.Cell(gn, 1).Text = "年" Then
                    Me.Grid1.Cell(gn, 2).Text = gllei.gShezhi公设置.G_nian
                    ' This assigns rather than appends, so a 年 row resets the prefix, and a 月 or 日
                    ' row listed above it is dropped from the name.
                    mztiaojian = gllei.gShezhi公设置.G_nian & "年"
                ElseIf Me.Grid1.Cell(gn, 1).Text = "月" Then
                    Me.Grid1.Cell(gn, 2).Text = gllei.gShezhi公设置.G_Yue
                    mztiaojian = mztiaojian & gllei.gShezhi公设置.G_Yue & "月"
                ElseIf Me.Grid1.Cell(gn, 1).Text = "日" Then
                    Me.Grid1.Cell(gn, 2).Text = gllei.gShezhi公设置.G_ri
                    mztiaojian = mztiaojian & gllei.gShezhi公设置.G_ri & "日"
                ElseIf Me.Grid1.Cell(gn, 1).Text = "季" Then
                    tm = ""
                    ' The month is bucketed by threes, for example 5 gives quarter "2" and 10
                    ' gives "4"; a month text that is not numeric makes CDbl throw.
                    If CDbl(gllei.gShezhi公设置.G_Yue) <= 3 Then
                        tm = "1"
                    End If
                    If CDbl(gllei.gShezhi公设置.G_Yue) > 3 And CDbl(gllei.gShezhi公设置.G_Yue) < 7 Then
                        tm = "2"
                    End If
                    If CDbl(gllei.gShezhi公设置.G_Yue) > 6 And CDbl(gllei.gShezhi公设置.G_Yue) < 10 Then
                        tm = "3"
                    End If
                    If CDbl(gllei.gShezhi公设置.G_Yue) > 9 Then
                        tm = "4"
                    End If
                    Me.Grid1.Cell(gn, 2).Text = tm
                    mztiaojian = mztiaojian & tm & "季度"
                End If
                ' This is a separate If rather than another ElseIf, and it keeps any value already
                ' present; when several such rows exist, the last one supplies mzmingcheng.
                If Me.Grid1.Cell(gn, 1).Text = "核算主体" Then
                    If Me.Grid1.Cell(gn, 2).Text = "" Then
                        Me.Grid1.Cell(gn, 2).Text = gllei.gShezhi公设置.G_ZhuTiName
                    End If
                    mzmingcheng = Grid1.Cell(gn, 1).Text & "：" & Grid1.Cell(gn, 2).Text
                End If
            Next
        End If

        If mzmingcheng <> "" Then
            TextBox1.Text = mztiaojian & MoBanRow("name").ToString & "(" & mzmingcheng & ")"
        Else
            TextBox1.Text = mztiaojian & MoBanRow("name").ToString
        End If

        Me.TextBox3.Text = MoBanRow("Shuoming").ToString

        ' Rebuilds TextBox1 from the grid as it now stands, so every other filled condition also
        ' appears in the bracketed part.
        Call sc生成名称()
        ' Set only after the grid is filled, so the cell writes made during Load do not each
        ' trigger a name rebuild.
        bqd = True

    End Sub

    Private Sub sd用户设置锁定()
        '-----------查询用户设置保存的条件 默认保存条件
        Dim xx As New TextSet.XMLfast类似(MoBanRow("quanxian").ToString, "|<|>|#|;", "|#>>")

        Dim glbaocun As String

        glbaocun = xx.SetOrGet属性(gllei.gShezhi公设置.G_yonghu, "默认保存项", True)
        '-------将默认的保存的值赋值到GRID1中
        If glbaocun <> "" And Me.Grid1.Rows > 1 Then
            ' For each saved group, the grid row whose label equals the group's first & part gets
            ' the second part as its value and as an added Tag entry, and its cell type is set to
            ' 1.
            Dim szs As Integer = gllei.ts.ZuShu(glbaocun)
            Dim zhi As New ZhiFu任意字符分段("&")
            Dim i As Integer
            For i = 1 To szs
                '取得每组数值
                Dim r As Integer
                For r = 1 To Me.Grid1.Rows - 1
                    If Me.Grid1.Cell(r, 1).Text = zhi.QuShu(gllei.ts.QuShu(glbaocun, i), 1) Then
                        Me.Grid1.Cell(r, 2).Text = zhi.QuShu(gllei.ts.QuShu(glbaocun, i), 2)
                        Me.Grid1.Cell(r, 2).CellType = 1

                        Me.Grid1.Cell(r, 2).Tag = gllei.ts.AddTextTo串中无就增加(Me.Grid1.Cell(r, 2).Tag, zhi.QuShu(gllei.ts.QuShu(glbaocun, i), 2))
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' False until Load finishes; Grid1_CellChange checks it before regenerating the name.
    ''' </summary>
    Private bqd As Boolean

    ''' <summary>
    ''' Always returns an empty string; its real output is TextBox1. For example, month 6, a 部门 row
    ''' holding 销售 and template name 费用表 give "6月费用表(部门：销售;)".
    ''' </summary>
    Private Function sc生成名称() As String
        '用表中的基本信息生成名称
        sc生成名称 = ""
        Dim gy As Integer
        Dim tiaojian1 As String  '月日等条件
        Dim tiaojian2 As String  '除了年月的其他放在括号中
        tiaojian1 = ""
        tiaojian2 = ""
        If Me.Grid1.Rows > 1 Then
            For gy = 1 To Me.Grid1.Rows - 1
                If Me.Grid1.Cell(gy, 1).Text = "年" Then
                    If Me.Grid1.Cell(gy, 2).Text <> "" Then
                        tiaojian1 = Me.Grid1.Cell(gy, 2).Text & "年"
                    End If
                ElseIf Me.Grid1.Cell(gy, 1).Text = "月" Then
                    If Me.Grid1.Cell(gy, 2).Text <> "" Then
                        tiaojian1 = tiaojian1 & Me.Grid1.Cell(gy, 2).Text & "月"
                    End If
                ElseIf Me.Grid1.Cell(gy, 1).Text = "日" Then
                    If Me.Grid1.Cell(gy, 2).Text <> "" Then
                        tiaojian1 = tiaojian1 & Me.Grid1.Cell(gy, 2).Text & "日"
                    End If
                ElseIf Me.Grid1.Cell(gy, 1).Text = "季" Then
                    If Me.Grid1.Cell(gy, 2).Text <> "" Then
                        tiaojian1 = tiaojian1 & Me.Grid1.Cell(gy, 2).Text & "季度"
                    End If
                Else
                    If Me.Grid1.Cell(gy, 2).Text <> "" Then
                        ' The helper's result is used when it is not empty; otherwise the raw cell
                        ' text is kept.
                        If gllei.ts.QuKongHou空后(Me.Grid1.Cell(gy, 2).Text, True) <> "" Then
                            tiaojian2 = tiaojian2 & Me.Grid1.Cell(gy, 1).Text & "：" & gllei.ts.QuKongHou空后(Me.Grid1.Cell(gy, 2).Text, True) & ";"
                        Else
                            tiaojian2 = tiaojian2 & Me.Grid1.Cell(gy, 1).Text & "：" & Me.Grid1.Cell(gy, 2).Text & ";"
                        End If
                    End If
                End If
            Next

        End If

        ' Turns ASCII colons into full-width ones so the bracketed part uses a single separator
        ' style.
        tiaojian2 = gllei.ts.Replace替换(tiaojian2, ":", "：", "")
        If tiaojian2 <> "" Then
            Me.TextBox1.Text = tiaojian1 & MoBanRow("name").ToString & "(" & tiaojian2 & ")"
        Else
            Me.TextBox1.Text = tiaojian1 & MoBanRow("name").ToString
        End If

    End Function

    ''' <summary>
    ''' Built by the save button as label=value pairs, for example "月=6;部门=销售;"; it is reset before
    ''' the loop, so an aborted save leaves it partly filled.
    ''' </summary>
    Public GtiaoJian As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '保存
        '名称中不可以有逗号
        If InStr(TextBox1.Text, ",") > 0 Then
            MsgBox("名称中不可以出现英文逗号", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If InStr(TextBox1.Text, "%") > 0 Then
            MsgBox("名称中不可以出现大于号", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        Dim d As Integer
        GtiaoJian = ""
        ' Every data row must have a value that is not empty after trimming, and the first empty
        ' one stops the save with gyes untouched.
        For d = 1 To Me.Grid1.Rows - 1
            If gllei.ts.QuKongQian(Me.Grid1.Cell(d, 2).Text) = "" Then
                MsgBox("请指定关键条件" & Me.Grid1.Cell(d, 1).Text & " 的值！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            GtiaoJian = GtiaoJian & Me.Grid1.Cell(d, 1).Text & "=" & Trim(Me.Grid1.Cell(d, 2).Text) & ";" '用分好隔开 用于grid的代码
        Next

        gyes = Me.TextBox1.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '取消
        Me.Close()
    End Sub

    Private Sub Grid1_CellChange(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        If bqd = True Then
            ' Row 0 is the header, so only data-row edits rebuild the name.
            If e.Row > 0 Then
                sc生成名称()
            End If
        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
