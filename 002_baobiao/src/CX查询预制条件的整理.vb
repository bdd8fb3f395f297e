''' <summary>
''' Reads named preset query conditions from the GGJiLu table, either shared by the current account
''' set or owned by a user, and derives names or combined expressions from them. GetYZTj条件for约束用户
''' loads rows for one item and filters them against a constraint string through GetYS得到对应项目的约束值.
''' GetYZtab returns the rows themselves, and GetFenLeitoMingXi分类到明细 takes such a table and collects
''' the Tag ids of rows named in a category list. Each Tag is read by assigning it to the shared
''' bXML and then reading GetId文本串.
''' </summary>
Public Class CX查询预制条件的整理
    Dim bxTextlei As New TextSet.TextSet
    Dim bXML As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
    Dim gllei As New gl.gl(True)
#Region "获得约束的参数"
    ''' <summary>
    ''' Splits each segment of YS约束串 on '&amp;'. When the first part equals the item name, the
    ''' second part is merged into the result through AddTextTo串中无就增加. The result is empty if either
    ''' argument is empty or no segment matches.
    ''' </summary>
    Private Function GetYS得到对应项目的约束值(ByVal bXm项目名称 As String, ByVal YS约束串 As String) As Object
        GetYS得到对应项目的约束值 = ""
        If bXm项目名称 = "" Or YS约束串 = "" Then Exit Function
        Dim bFenduan As New TextSet.ZhiFu任意字符分段("&")
        Dim zushu As Integer = bxTextlei.ZuShu(YS约束串)
        Dim i As Integer
        For i = 1 To zushu
            If bFenduan.QuShu(bxTextlei.QuShu(YS约束串, i), 1) = bXm项目名称 Then GetYS得到对应项目的约束值 = bxTextlei.AddTextTo串中无就增加(CStr(GetYS得到对应项目的约束值), bFenduan.QuShu(bxTextlei.QuShu(YS约束串, i), 2))
        Next
    End Function
#End Region
#Region "根据条件得到能应用的查询预制条件"
    Public Function GetYZTj条件for约束用户(ByVal bYS约束 As String, ByVal bXM项目 As String, Optional ByVal bYongHu As String = "") As String
        If bYongHu = "" Then bYongHu = gllei.gShezhi公设置.G_yonghu
        Dim bTab As New System.Data.DataTable
        ' SQL AND binds tighter than OR, so this returns rows for the item that are either shared
        ' by the account set or owned by bYongHu, always within the current account set. Single
        ' quotes in the user and item values are doubled.
        bTab = gllei.GetDataTable("select Name,XiangMu,Guanlian1,Tag from GGJiLu where XiangMu='查询预制条件-" & gllei.gShezhi公设置.G_zhangTao & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Guanlian1='" & Replace(bXM项目, "'", "''") & "' or  XiangMu='查询预制条件-" & Replace(bYongHu, "'", "''") & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'  and Guanlian1='" & Replace(bXM项目, "'", "''") & "'")
        GetYZTj条件for约束用户 = ""
        Dim i As Integer
        If bTab.Rows.Count = 0 Then
            GetYZTj条件for约束用户 = ""
        Else
            Dim YS约束 As String = CStr(GetYS得到对应项目的约束值(bXM项目, bYS约束))
            Dim guanlian As String
            ' With no constraint for this item, every row name is returned. Otherwise a row
            ' qualifies only if its Tag yields a non-empty id and jian减1后的2 of that id against the
            ' constraint gives an empty string.
            If YS约束 = "" Then
                For i = 0 To bTab.Rows.Count - 1
                    GetYZTj条件for约束用户 = bxTextlei.AddTextTo串中无就增加(GetYZTj条件for约束用户, bTab.Rows(i).Item("name").ToString)
                Next
            Else
                For i = 0 To bTab.Rows.Count - 1
                    bXML.GText = bTab.Rows(i).Item("Tag").ToString
                    guanlian = bXML.GetId文本串
                    If guanlian <> "" Then
                        If bxTextlei.jian减1后的2(guanlian, YS约束) = "" Then
                            GetYZTj条件for约束用户 = bxTextlei.AddTextTo串中无就增加(GetYZTj条件for约束用户, bTab.Rows(i).Item("name").ToString)
                        End If
                    End If
                Next
            End If
        End If
    End Function
    Public Function GetYZtab(ByVal bXM项目 As String, ByVal YongHu As String) As System.Data.DataTable
        GetYZtab = New System.Data.DataTable
        ' A blank user falls back to the current user, as in GetYZTj条件for约束用户.
        If YongHu = "" Then YongHu = gllei.gShezhi公设置.G_yonghu
        ' An empty item name drops the Guanlian1 test, so every preset of the account set and of
        ' the user comes back.
        If bXM项目 = "" Then
            GetYZtab = gllei.GetDataTable("select Name,XiangMu,Guanlian1,Tag from GGJiLu where XiangMu='查询预制条件-" & gllei.gShezhi公设置.G_zhangTao & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'   or  XiangMu='查询预制条件-" & Replace(YongHu, "'", "''") & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'   ")
        Else
            GetYZtab = gllei.GetDataTable("select Name,XiangMu,Guanlian1,Tag from GGJiLu where XiangMu='查询预制条件-" & gllei.gShezhi公设置.G_zhangTao & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Guanlian1='" & Replace(bXM项目, "'", "''") & "' or  XiangMu='查询预制条件-" & Replace(YongHu, "'", "''") & "' and Zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "'  and Guanlian1='" & Replace(bXM项目, "'", "''") & "'")
        End If

    End Function
#End Region
#Region "得到分类复合明细表达式"
    Public Function GetFenLeitoMingXi分类到明细(ByVal FenLei名称 As String, ByVal XiangMu名称 As String, ByVal setTab As System.Data.DataTable) As String
        GetFenLeitoMingXi分类到明细 = ""
        ' The result is empty for a missing or empty table, an empty category list or an empty
        ' item name.
        If setTab Is Nothing Then Exit Function
        If setTab.Rows.Count = 0 Then Exit Function
        If FenLei名称 = "" Then Exit Function
        If XiangMu名称 = "" Then
            GetFenLeitoMingXi分类到明细 = ""
            Exit Function
        End If
        Dim bout As String = ""
        Dim zu2 As Integer = gllei.ts.ZuShu(FenLei名称)
        ' Segments are numbered from 1, so index 0 of fen stays unused.
        Dim fen(zu2) As String
        Dim i, j As Integer
        For i = 1 To zu2
            fen(i) = gllei.ts.QuShu(FenLei名称, i)
        Next
        Dim bxm As String
        For j = 0 To setTab.Rows.Count - 1
            ' Every row is tested against every segment. A row whose name appears in two segments
            ' therefore adds its id twice, in row order, then segment order.
            For i = 1 To zu2
                If setTab.Rows(j).Item("Guanlian1").ToString = XiangMu名称 And setTab.Rows(j).Item("name").ToString = fen(i) Then
                    bXML.GText = setTab.Rows(j).Item("Tag").ToString
                    bxm = bXML.GetId文本串
                    bout = gllei.ts.AddTextto串1中增加串2(bout, bxm)
                End If
            Next
        Next
        GetFenLeitoMingXi分类到明细 = bout
    End Function
#End Region

End Class
