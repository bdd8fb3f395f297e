' Looks up a template in the 保存模板对应关系表 lookup, either by number or by bid, and passes its file id
' to easyFileSave together with a path under the Temps folder next to the executable. The
' constructor limits the lookup's rows to the current G_zhangTao and G_ZhuTi before up下载模板 runs,
' and the function returns the local path it used.
Imports gl
Imports System.Windows.Forms

Public Class Cla对应关系
    Public bty As New TongYong.TongYongData("保存模板对应关系表")
    Dim gllei As New gl.gl(True)
    Public Sub New()
        ' Keeps three kinds of row: rows with neither Zhangtao nor Zhuti, rows for the current
        ' G_zhangTao with no Zhuti, and rows matching both current values. And binds tighter than
        ' Or, so these are three separate alternatives.
        bty.Col(TongYong.TongYongData.sx属性.保存的数据库列) = " Zhangtao is null and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and Zhuti is null or Zhangtao ='" & gllei.gShezhi公设置.G_zhangTao & "' and  Zhuti ='" & gllei.gShezhi公设置.G_ZhuTi & "'"

    End Sub
    '' bh 编号
    Function up下载模板(ByVal bh As String, Optional ByVal bid As String = "") As String
        Dim sta As String = ""
        ' bh takes precedence, and bid is used only when bh is empty. The result is "" when both
        ' are empty, when no row matches or when the row's fileid is empty.
        If bh <> "" Then
            Dim rw As DataRow = bty.GetRowFor编号(bh)
            If rw Is Nothing Then
                sta = ""
            Else
                Dim fileid As String
                fileid = rw.Item("fileid").ToString
                If fileid <> "" Then
                    Dim es As New easyFileSave
                    es.UpdateFile(fileid, Application.StartupPath & "\Temps\" & rw.Item("Bianhao").ToString & " " & rw.Item("filename").ToString & ".flx") ''保存模板插入到此位置
                    ' The path is StartupPath\Temps\ followed by Bianhao, a space, filename and
                    ' ".flx", so Bianhao "A01" with filename "Plan" gives ...\Temps\A01 Plan.flx.
                    sta = Application.StartupPath & "\Temps\" & rw.Item("Bianhao").ToString & " " & rw.Item("filename").ToString & ".flx"
                Else
                End If
            End If
        Else
            If bid <> "" Then
                Dim rw As DataRow = bty.GetRowForBid(bid)
                If rw Is Nothing Then
                    sta = ""
                Else
                    Dim fileid As String
                    fileid = rw.Item("fileid").ToString
                    If fileid <> "" Then
                        Dim es As New easyFileSave
                        es.UpdateFile(fileid, Application.StartupPath & "\Temps\" & rw.Item("Bianhao").ToString & " " & rw.Item("filename").ToString & ".flx") ''保存模板插入到此位置
                        sta = Application.StartupPath & "\Temps\" & rw.Item("Bianhao").ToString & " " & rw.Item("filename").ToString & ".flx"
                    Else
                    End If
                End If
            Else
            End If
        End If
        Return sta
    End Function

End Class
