' Chooses a table number for a new report template from the report rule settings text. Each method
' first loads that text into the shared bxt parser, then reads rule switches and three-column
' tables from it. 主体匹配 returns the value of the first 主体分类 row whose sx equals the current
' subject, get日分类设置表号 picks a random 日分类 row, and both fall back to the 默认 setting. When a rule is
' switched off, MoRen默认 instead draws one random entry from the 默认 list.
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Data
Imports System.Data.SqlClient

Public Class Get返回设置的匹配保存规则

    Dim bxt As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Dim gllei As New gl.gl(True)
     
    ''' <summary>A table number for a new template: the subject rule, else the random default.</summary>
    Public Function 获取一个表名号() As String
        Return 主体匹配()
    End Function

    Public Function 主体匹配() As String
        Dim i主体匹配 As String = ""

        Dim Tab主体分类 As New DataTable
        bxt.GText = gllei.gShezhi公设置.G_wangLuoBaoBiao报表规则设置

        ' 匹配符合的条件，得到主体名字 首先判断 是否启动符合 的规则

        If bxt.SetOrGet属性("启用项", "主体分类", 1) <> "1" Then
            i主体匹配 = MoRen默认()
        Else
            Tab主体分类 = bxt.GetTab三列("主体分类")
            If Tab主体分类.Rows.Count > 0 Then
                Dim I As Integer
                For I = 0 To Tab主体分类.Rows.Count - 1
                    ' The match is an exact string comparison and the first matching row wins, so
                    ' later rows with the same subject are never used.
                    If Tab主体分类.Rows(I).Item("sx").ToString = gllei.gShezhi公设置.G_ZhuTi Then
                        i主体匹配 = Tab主体分类.Rows(I).Item("value").ToString
                        Return i主体匹配
                    End If
                Next I
            Else
                ' 主体分类中，没有匹配的数据  得到默认主体
                i主体匹配 = bxt.SetOrGet属性("默认", "默认", 1)
                Return i主体匹配
            End If
            ' 主体分类中，没有匹配的数据  得到默认主体
            i主体匹配 = bxt.SetOrGet属性("默认", "默认", 1)

        End If

        ' With the rule on, reaching here means no row matched, so the whole 默认 text is returned
        ' rather than one random entry as MoRen默认 gives.
        Return i主体匹配
    End Function

    Public Function get日分类设置表号() As String
        Dim 得到的表号 As String = ""
        Dim Tab日匹配分类 As New DataTable
        bxt.GText = gllei.gShezhi公设置.G_wangLuoBaoBiao报表规则设置

        ' 首先判断 是否启动符合 的规则
        If bxt.SetOrGet属性("启用项", "日分类", 1) <> "1" Then
            得到的表号 = MoRen默认()
        Else
            Tab日匹配分类 = bxt.GetTab三列("日分类")
            If Tab日匹配分类.Rows.Count > 0 Then
                ' Rnd() is below 1, so with 5 rows Int(5 * Rnd()) gives 0 to 4.
                Dim ii As Integer = Int(Tab日匹配分类.Rows.Count * Rnd())
                ' A blank value gets one more random draw, which may land on the same row; if that
                ' row is blank too, the 默认 setting is used.
                If Tab日匹配分类.Rows(ii).Item("value").ToString = "" Then
                    ii = Int(Tab日匹配分类.Rows.Count * Rnd())

                    If Tab日匹配分类.Rows(ii).Item("value").ToString = "" Then

                        得到的表号 = bxt.SetOrGet属性("默认", "默认", 1)

                    Else
                        得到的表号 = Trim(Tab日匹配分类.Rows(ii).Item("value").ToString)

                    End If
                Else
                    得到的表号 = Trim(Tab日匹配分类.Rows(ii).Item("value").ToString)

                End If

            Else
                得到的表号 = bxt.SetOrGet属性("默认", "默认", 1)
            End If
        End If

        Return 得到的表号
    End Function

    
    Public Function MoRen默认() As String
        Dim sz As String
        Dim iMoRen默认 As String = ""
        bxt.GText = gllei.gShezhi公设置.G_wangLuoBaoBiao报表规则设置

        sz = bxt.SetOrGet属性("默认", "默认", 1)

        If sz <> "" Then


            Dim Str默认() As String
            Dim i As Integer
            Dim s_Rnd As String

            Dim i_Zushu As Integer = gllei.ts.ZuShu(sz)
            ' Entries fill indexes 1 to i_Zushu, and index 0 stays unused.
            ReDim Str默认(i_Zushu)

            For i = 1 To i_Zushu
                Str默认(i) = gllei.ts.QuShu(sz, i)
            Next i

            ' Rnd() is below 1, so the index stays from 1 to i_Zushu and inside the array.
            s_Rnd = Str默认(Int(Rnd() * i_Zushu) + 1)

            ' 排除空的默认单位  以避免会发生空单位 表 的匹配 
            If Trim(s_Rnd) = "" Then
                ' At most three draws are made, and a third blank draw still ends as an empty
                ' result.
                s_Rnd = Str默认(Int(Rnd() * i_Zushu) + 1)
                If Trim(s_Rnd) = "" Then
                    s_Rnd = Str默认(Int(Rnd() * i_Zushu) + 1)
                End If

            End If
            iMoRen默认 = Trim(s_Rnd)
        Else
            ' 什么也不做
            ' 不用处理
        End If


        ' Empty when the 默认 setting is empty.
        Return iMoRen默认
    End Function

End Class
