' Wraps one TongYong数据 instance over table ztdanwei, holding department records for each account
' set and accounting subject. Its MyTj.Where条件 filter is shared state. Rrow, Add, edit and
' ShowTree each rewrite it for the given subject before delegating. del does not reset it and uses
' whatever filter the last call left. Add, edit and del return an error text when the subject is
' empty.
Imports gl
Imports TongYong
Public Class bumenlei
    Public tylei As TongYong数据
    Private gllei As New gl.gl(True)
    Private WithEvents TV1 As New System.Windows.Forms.TreeView
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, and returns an empty
    ''' string for Nothing; for example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlZiFu(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("'", "''")
    End Function
    ''' <summary>
    ''' An empty subject leaves the previous filter in place.
    ''' </summary>
    Public Sub GengXin更新Where(ByVal zt主体 As String)
        If zt主体 <> "" Then
            With tylei.MyTj
                .Where条件 = "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' "
            End With
        End If
    End Sub
    Public Function Rrow(ByVal bid As String, ByVal zt主体 As String) As DataRow
        With tylei.MyTj
            .Where条件 = "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' "
        End With
        Return tylei.Rrow(bid, True)
    End Function
    Public Function Add(ByVal bh As String, ByVal name As String, ByVal shuming As String, ByVal fc封存 As String, ByVal zt主体 As String) As String
        If zt主体 = "" Then Return "没有指定核算主体！"
        With tylei.MyTj
            .Where条件 = "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' "
        End With
        ' Values are joined with the "<,>|^" separator: account set and subject form one group,
        ' and the sealed flag, shuming and the gllei.ts.PY value of name form another; bid is
        ' named as the key column.
        Return tylei.Add(bh, name, gllei.gShezhi公设置.G_zhangTao & "<,>|^" & zt主体, fc封存 & "<,>|^" & shuming & "<,>|^" & gllei.ts.PY(name), "", "bid", "")
    End Function
    Public Function edit(ByVal bid As String, ByVal bh As String, ByVal name As String, ByVal shuming As String, ByVal fc封存 As String, ByVal zt主体 As String) As String
        If zt主体 = "" Then Return "没有指定核算主体！"
        With tylei.MyTj
            .Where条件 = "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' "
        End With
        ' Uses the same packing as Add, applied to the row whose key is bid.
        Return tylei.Edit(bid, bh, name, gllei.gShezhi公设置.G_zhangTao & "<,>|^" & zt主体, fc封存 & "<,>|^" & shuming & "<,>|^" & gllei.ts.PY(name), "", "bid")
    End Function
    Public Function del(ByVal bid As String, ByVal zt主体 As String, ByVal Ytext树上的文本 As String) As String
        If zt主体 = "" Then Return "没有指定核算主体！"
        Return tylei.Del(bid, False, "", gbYiYong(bid), Ytext树上的文本)
    End Function
    Public Function gbYiYong(ByVal bid As String) As Boolean
        ' Always False, so del never passes the row as in use.
        Return False
    End Function
    Public Sub ShowTree(ByVal Tree As System.Windows.Forms.TreeView, ByVal zt主体 As String)
        ' Only warns; the filter is still set with the empty subject and the tree is still filled.
        If zt主体 = "" Then MsgBox("没有核算主体")
        With tylei.MyTj
            .Where条件 = "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' "
        End With
        TV1 = Tree
        tylei.ShowTree(TV1)

    End Sub
    Public Sub New(ByVal zt主体 As String)
        ' An empty subject only shows a message, and construction continues.
        If zt主体 = "" Then MsgBox("没有核算主体")
        ' Binds to ztdanwei with bid as the key, bh as the code column and Name as the display
        ' name, taking the coding rule from the value gllei.R returns for 编码规则 and 部门; the initial
        ' filter matches the one the methods rebuild.
        tylei = New TongYong数据("ztdanwei", "Zhangtao='" & SqlZiFu(gllei.gShezhi公设置.G_zhangTao) & "' and zhuti='" & SqlZiFu(zt主体) & "' ", "bid", "bh" _
            , gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", "部门", "zhi1"), "Name", "部门名称", "部门设置", "Zhangtao,zhuti", "账套,核算主体", False, "fengcui,Beizhu,zhujima", "", "moji", True, "shijian", True)
    End Sub
End Class
