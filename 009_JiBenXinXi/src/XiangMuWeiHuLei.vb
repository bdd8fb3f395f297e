' Prepares a TongYongData helper for project detail records, filtered to the current zhangtao and
' Zztid and to one project. The project is given either directly by ID or by looking up its name
' in the basic-information data.
Imports TongYong.TongYongData
Imports gl
Imports TextSet

Public Class XiangMuWeiHuLei
    Public bxm As TongYong.TongYongData       '基本信息:任务列表
    Private gllei As gl.gl

    Public Function GetBidForName(ByVal Name As String) As String
        If Name <> "" Then
            Dim b = New TongYong.TongYongData("基本信息")
            b.Col = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and  Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "'"
            GetBidForName = b.GetBidForName名称(Name)
        Else

        End If

    End Function


    '项目ID优先,不为空时按项目id 否则,按项目名称

    Sub New(ByVal xmID As String, ByVal Name As String)

        bxm = New TongYong.TongYongData("项目明细维护")
        ' This must be assigned before GetBidForName runs, since the lookup reads its settings.
        gllei = New gl.gl(True)

        If xmID <> "" Then

            ' Single quotes in the ID are doubled to keep the filter literal well formed. The ID
            ' is matched against XiangMuName.
            bxm.Col = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and XiangMuName='" & Replace(xmID, "'", "''") & "'"

        ElseIf Name <> "" Then
            Dim xmid2 = GetBidForName(Name)
            ' When the lookup finds no ID, the filter is left unset and only a warning is shown.
            If xmid2 <> "" Then
                bxm.Col = "zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "' and XiangMuName='" & GetBidForName(Name) & "'"
            Else '操作
                MsgBox("出错，没有指定xmid", MsgBoxStyle.Exclamation, "提示")
            End If
        Else
            MsgBox("出错，没有指定xmid", MsgBoxStyle.Exclamation, "提示")
        End If


    End Sub

End Class
