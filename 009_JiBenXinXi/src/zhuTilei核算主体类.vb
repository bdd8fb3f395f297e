' Manages accounting-entity records (rows of the ztedit data where the account set is the current
' one and lei is 核算主体) through one TongYong数据 instance. It exposes lookups, add, edit, delete,
' tree display and TextBox/Button binding. The constructor creates gllei before tylei because
' tylei's filter and coding rule read the current account set through gllei. add and Edit pack
' their fields into "<,>|^"-separated strings whose order must match the column lists given to
' tylei. Tag changes raised by tylei are re-raised as TagEdit.
Option Strict Off
Imports gl
Imports TongYong
Public Class zhuTilei核算主体类
    Private gllei As gl.gl
    Public Sub New()
        TV1 = New TreeView
        ' Must run before tylei is built, since its arguments read G_zhangTao and the 编码规则 setting
        ' through gllei.
        gllei = New gl.gl(True)
        tylei = New TongYong数据("ztedit", "zhangtao='" + gllei.gShezhi公设置.G_zhangTao + "' and lei='核算主体'", "name", "zhi8", gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", "核算主体", "zhi1"), "zhi1", "主体名称", "主体设置", "Zhi7,shijian,zhangtao,lei,zhi3", "主管人,启用日期,账套,核算主体标志lei列,类型", False, "Zhi2,zhujima,zhi4,zhi6", "zhi5", "zhi9", True, "kaishishijian", True)
        ' Columns and captions pair by position, so both lists must change together.
        tylei.MyTj.Show对话框值.tabLieName数据 = "Zhi8,Zhi1,Zhi3,Zhi4,zhi9"
        tylei.MyTj.Show对话框值.TextLiename文本 = "编号,主体名称,主体类型,主体全称,末级标志"
        tylei.MyTj.Show对话框值.ShaiXuan筛选列 = "Zhi8,Zhi1,Zhi3,zhujima"
        tylei.MyTj.Show对话框值.fText非焦点显示列 = "Zhi1"
        tylei.MyTj.Show对话框值.jText焦点显示列 = "Zhi8"
        tylei.MyTj.Show对话框值.showFrmText = "主体选择"
    End Sub


  Public WithEvents tylei As TongYong数据

    ''' <summary>
    ''' Returns an empty string when bid is empty or no row matches; otherwise returns the zhi1
    ''' (主体名称) value.
    ''' </summary>
    Public Function GetName(ByVal bid As String) As String
        Dim Rowname As DataRow
        GetName = ""
        If bid <> "" Then
            Rowname = tylei.Rrow(bid, False)
            If Not Rowname Is Nothing Then
                GetName = Rowname("zhi1").ToString
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as GetName but reads Zhi4, the full-name column.
    ''' </summary>
    Public Function GetAllName(ByVal bid As String) As String
        Dim Rowname As DataRow
        GetAllName = ""
        If bid <> "" Then
            Rowname = tylei.Rrow(bid, False)
            If Not Rowname Is Nothing Then
                GetAllName = Rowname("Zhi4").ToString
            End If
        End If
    End Function
    Private WithEvents TV1 As TreeView
    Public Event TagEdit(ByVal NewTag As String, ByVal oldtag As String)
    Private Sub tylei_Text_tag修改(ByVal NewTag As String, ByVal oldtag As String) Handles tylei.Text_tag修改
        RaiseEvent TagEdit(NewTag, oldtag)
    End Sub
    Public Sub 直接设置text(ByVal bid As String)
        tylei.Text直接显示已绑定信息(bid, True)
    End Sub
    Public Function add(ByVal z主体编号 As String, ByVal n主体名称 As String, ByVal lx主体类型 As String, ByVal ren主管人 As String, ByVal date启用日期 As Date, ByVal j简价 As String, ByVal quancheng全称 As String) As String
        ' The first packed string's five values map in order onto Zhi7, shijian, zhangtao, lei,
        ' zhi3; the second's four onto Zhi2, zhujima (pinyin of the name), zhi4, zhi6.
        add = tylei.Add(z主体编号, n主体名称, ren主管人 & "<,>|^" & gllei.ts.DateToZhengChang得到正常日期(date启用日期, "") & "<,>|^" & gllei.gShezhi公设置.G_zhangTao & "<,>|^核算主体<,>|^" & lx主体类型, j简价 & "<,>|^" & gllei.ts.PY(n主体名称) & "<,>|^" & quancheng全称 & "<,>|^" & gllei.gShezhi公设置.G_yonghu, "", "name", "")
    End Function
    Public Function Edit(ByVal bid As String, ByVal z主体编号 As String, ByVal n主体名称 As String, ByVal lx主体类型 As String, ByVal ren主管人 As String, ByVal date启用日期 As Date, ByVal j简价 As String, ByVal quancheng全称 As String) As String
        ' Positions tylei on the row before editing; the packing that follows mirrors add.
        tylei.SetB_tabRow(bid)
        Edit = tylei.Edit(bid, z主体编号, n主体名称, ren主管人 & "<,>|^" & gllei.ts.DateToZhengChang得到正常日期(date启用日期, "") & "<,>|^" & gllei.gShezhi公设置.G_zhangTao & "<,>|^核算主体<,>|^" & lx主体类型, j简价 & "<,>|^" & gllei.ts.PY(n主体名称) & "<,>|^" & quancheng全称 & "<,>|^" & gllei.gShezhi公设置.G_yonghu, "", "name")
    End Function
    Public Function del(ByVal bid As String, Optional ByVal bh As String = "", Optional ByVal YuanText As String = "") As String
        Return tylei.Del(bid, True, bh, False, YuanText)
    End Function
    Public Sub ShowTree(ByVal Tree As TreeView)
        ' Replaces the TreeView created in the constructor with the caller's tree.
        TV1 = Tree
        tylei.ShowTree(TV1)
    End Sub
    Public Function Rrow(ByVal bid As String) As DataRow
        Return tylei.Rrow(bid, False)
    End Function
    Public Sub Set控件(ByVal T As TextBox, ByVal B As Button)
        tylei.setTandB控件(T, B)
    End Sub
    Public Sub WbidTotext只写一个text(ByVal bid As String, ByVal T As TextBox)
        tylei.WbidTotext只写一个text(bid, T)
    End Sub
End Class
