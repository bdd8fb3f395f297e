' Manages project category records in the XiangMuFenLei table through one TongYong数据 helper. The
' helper is scoped to the current zhangtao and Zztid at construction time. Add and edit check the
' numbering rule before writing. The selection dialogs and the text box binding each set the same
' column captions first. Tag changes from the helper are re-raised as tag_chage.
Imports TextSet
Imports gl

Public Class XiangMu


    ''' <summary>
    ''' Source of the zhangtao, ZhuTi and user name settings used for scoping and for every write.
    ''' </summary>
    Dim gllei As New gl.gl(True)
    Public WithEvents bty As TongYong.TongYong数据
    Public Event tag_chage(ByVal NewTag As String)
    Public Sub New()
        ' The scope filter is built once here, so a later change of zhangtao or ZhuTi does not
        ' affect this instance. The fields zhangtao,Zztid,Zhi2 and the pair Zhi1,beizhu are the
        ' slots that add and edit fill with their '<,>|^'-joined values, in that order.
        bty = New TongYong.TongYong数据("XiangMuFenLei", " zhangtao='" & gllei.gShezhi公设置.G_zhangTao & "' and  Zztid='" & gllei.gShezhi公设置.G_ZhuTi & "'", "Bid", "", "", "XiangMuName", "项目类别名称", "项目分类设置", "zhangtao,Zztid,Zhi2", "账套,主体bid,操作的用户名", True, "Zhi1,beizhu", "", "", False, "shijian", True)

    End Sub

    Public Function add(ByVal name As String, ByVal FenJi分级 As String, ByVal beizhu As String) As String
        name = Trim(name)
        If Trim(FenJi分级) <> "" Then
            Dim fenjistr As String
            ' A non-empty result is an error message from the rule check, with 20 passed as the
            ' limit. Nothing is written in that case; the message is returned with a prefix
            ' instead.
            fenjistr = gllei.ts.jiance编号分组设置全法检测(FenJi分级, 20)
            If fenjistr <> "" Then
                Return "项目编号分级设置中出错," & fenjistr
            End If
        End If

        ' For example, zhangtao A, ZhuTi 5 and user u give 'A<,>|^5<,>|^u' for the three scope
        ' fields, and rule '2-2' with note x gives '2-2<,>|^x'. The result is whatever the
        ' helper's Add returns.
        Return bty.Add("", name, gllei.gShezhi公设置.G_zhangTao & "<,>|^" & gllei.gShezhi公设置.G_ZhuTi & "<,>|^" & gllei.gShezhi公设置.G_yonghu, Trim(FenJi分级) & "<,>|^" & beizhu, "", "Bid", "")
    End Function

    Public Function GetTab() As DataTable
        Return bty.GetAllTab(False, "", 0)
    End Function

    '返回操作结果"

    Public Function edit(ByVal bid As String, ByVal name As String, ByVal FenJi分级 As String, ByVal beizhu As String) As String
        name = Trim(name)
        If Trim(FenJi分级) <> "" Then
            Dim fenjistr As String
            fenjistr = gllei.ts.jiance编号分组设置全法检测(FenJi分级, 20)
            If fenjistr <> "" Then
                Return "项目编号分级设置中出错," & fenjistr
            End If
        End If

        ' Uses the same field layout as add, applied to the record with this bid.
        Return bty.Edit(bid, "", name, gllei.gShezhi公设置.G_zhangTao & "<,>|^" & gllei.gShezhi公设置.G_ZhuTi & "<,>|^" & gllei.gShezhi公设置.G_yonghu, FenJi分级 & "<,>|^" & beizhu, "", "Bid")


    End Function

    Public Function del(ByVal bid As String) As String
        Return bty.Del(bid, False, "", False, "")
    End Function
    Public Function Rrow(ByVal bid As String) As DataRow
        Dim rt As DataRow
        If bid Is Nothing Then
            rt = Nothing
            Return rt
        End If
        ' The bid may carry several values joined by ',|,', and only segment 1 of the split is
        ' used as the key. A blank segment leaves rt unset, so Nothing is returned.
        Dim fg As New ZhiFu任意字符分段(",|,")
        Dim bid2 As String = Trim(fg.QuShu(bid, 1))
        If bid2 <> "" Then
            rt = bty.Rrow(bid2, True)
        Else
            '出错
        End If
        Return rt
    End Function
    Public Sub set控件(ByVal T As TextBox, ByVal B As Button)
        bty.MyTj.Show对话框值.TextLiename文本 = "项目名称,编码规则,说明"
        bty.MyTj.Show对话框值.tabLieName数据 = "XiangMuName,Zhi1,beizhu"
        bty.setTandB控件(T, B)
        ' Typed names are capped at 30 characters. The captions and columns are set before binding
        ' so the helper's dialog shows the three project columns.
        T.MaxLength = 30
    End Sub
    '显示form,返回选中的值
    Public Function showform() As DataRow
        bty.MyTj.Show对话框值.TextLiename文本 = "项目名称,编码规则,说明"
        bty.MyTj.Show对话框值.tabLieName数据 = "XiangMuName,Zhi1,beizhu"
        ' Returns the selected row, or Nothing when the dialog yields none.
        Return bty.ShowForm(bty.MyTj.Show对话框值.tabLieName数据, bty.MyTj.Show对话框值.TextLiename文本, "XiangMuName")
    End Function
    Public Function showformGetXingMuBid() As String
        ' Starts as an empty string, so a dialog that returns no row gives "".
        showformGetXingMuBid = ""
        bty.MyTj.Show对话框值.TextLiename文本 = "项目名称,编码规则,说明"
        bty.MyTj.Show对话框值.tabLieName数据 = "XiangMuName,Zhi1,beizhu"
        Dim dr As DataRow = bty.ShowForm(bty.MyTj.Show对话框值.tabLieName数据, bty.MyTj.Show对话框值.TextLiename文本, "XiangMuName")
        If Not dr Is Nothing Then
            showformGetXingMuBid = CStr(dr("bid"))
        Else
            '操作
        End If

    End Function


    Public Function showformGetXingMuName() As String
        showformGetXingMuName = ""
        bty.MyTj.Show对话框值.TextLiename文本 = "项目名称,编码规则,说明"
        bty.MyTj.Show对话框值.tabLieName数据 = "XiangMuName,Zhi1,beizhu"
        Dim dr As DataRow = bty.ShowForm(bty.MyTj.Show对话框值.tabLieName数据, bty.MyTj.Show对话框值.TextLiename文本, "XiangMuName")
        If Not dr Is Nothing Then
            showformGetXingMuName = CStr(dr("XiangMuName"))
        Else
            '操作
        End If

    End Function
    Public Function showformGetXingMu(ByVal zhi As String) As String
        showformGetXingMu = ""
        bty.MyTj.Show对话框值.TextLiename文本 = "项目名称,编码规则,说明"
        bty.MyTj.Show对话框值.tabLieName数据 = "XiangMuName,Zhi1,beizhu"
        Dim dr As DataRow = bty.ShowForm(bty.MyTj.Show对话框值.tabLieName数据, bty.MyTj.Show对话框值.TextLiename文本, "XiangMuName")
        If Not dr Is Nothing Then
            ' zhi names the column to read and must exist in the returned row; for example, "Zhi1"
            ' returns the numbering rule.
            showformGetXingMu = CStr(dr(zhi))
        Else
            '操作
        End If

    End Function

    '通道名称值修改后发生触发事件
    Private Sub bty_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles bty.Text_tag修改
        ' Only the new tag is forwarded; the old value is dropped.
        RaiseEvent tag_chage(NewTag)
    End Sub
End Class
