''' <summary>
''' Reads the saved query command settings rows from GGJiLu for the current account set and user,
''' sorted by bianhao. Each function returns Nothing when no user is set, and doubles single quotes
''' in values it puts into SQL.
''' </summary>
Public Class LingDao领导查询信息

    Dim gllei As gl.gl = New gl.gl(True)

    Public Function GetALLTab() As DataTable

        If gllei.gShezhi公设置.G_yonghu <> "" Then
            '取暂存
            Return gllei.GetDataTable("select * from GGJiLu  where  XiangMu='账表查询命令设置' and zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and YongHu='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "'  order by bianhao")

        Else




        End If
        Return Nothing
    End Function
    Public Function GetALLTab上级() As DataTable

        ' Only two-character codes are returned, which serve as the top level.
        If gllei.gShezhi公设置.G_yonghu <> "" Then
            '取暂存
            Return gllei.GetDataTable("select * from GGJiLu  where  XiangMu='账表查询命令设置' and zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and YongHu='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "' and len(bianhao)=2 order by bianhao")

        Else




        End If
        Return Nothing
    End Function
    Public Function GetALLTabForBianHao(ByVal BianHao As String) As DataTable

        If gllei.gShezhi公设置.G_yonghu <> "" Then
            ' Returns codes under BianHao, excluding two-character ones: "01" matches "0101" but
            ' not "01". An empty BianHao returns Nothing.
            If BianHao <> "" Then


                '取暂存
                Return gllei.GetDataTable("select * from GGJiLu  where  XiangMu='账表查询命令设置' and zhangtao='" & Replace(gllei.gShezhi公设置.G_zhangTao, "'", "''") & "' and YongHu='" & Replace(gllei.gShezhi公设置.G_yonghu, "'", "''") & "' and bianhao like '" & Replace(BianHao, "'", "''") & "%' and len(bianhao)>2  order by bianhao")

            End If
        Else




        End If
        Return Nothing
    End Function


End Class
