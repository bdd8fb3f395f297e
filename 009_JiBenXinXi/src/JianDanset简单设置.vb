' Keeps simple named records in the GGJiLu table through a TongYong.TongYongData helper, scoped by
' project name and optionally by account set, subject and user. The constructor builds the filter
' and column mapping once. bDangQian holds the shared state: it is empty in add mode, or holds the
' bid of the record that Edit loaded. save either starts a new row or overwrites the loaded one,
' and the default property reads fields only from a loaded record.
Option Explicit On
Option Strict On
Imports System.Data.OleDb


Public Class JianDanset简单设置
    ''' <summary>
    ''' Raised by Add once the current record id has been cleared, so listeners can prepare for a
    ''' new entry.
    ''' </summary>
    Public Delegate Sub Add增加时EventHandler()
    Public Event Add增加时 As Add增加时EventHandler
    Public Enum Ms当前模式
        增加模式 = 0
        修改模式
    End Enum
    ''' <summary>
    ''' Each member is turned into its column name by GetLiename when read through GetZhi.
    ''' </summary>
    Public Enum Lie数据列
        name = 0
        Tag
        Text
        XingHao
        Beizhu
        Guanlian1
        Guanlian2
        meShijian
        shu
        JingE
        bianhao
    End Enum
    Private bName As String
    Public bty As New TongYong.TongYongData("")
    Private BzHangt As String
    Private bzt As String
    Private bYHbid As String
    ''' <summary>
    ''' Holds the bid of the record loaded by Edit, or empty for add mode; dq当前模式, save and GetZhi
    ''' all branch on it.
    ''' </summary>
    Private bDangQian As String = ""
    Public Sub New(ByVal Name项目名 As String, Optional ByVal zt账套 As String = "", Optional ByVal zt主体 As String = "", Optional ByVal YongHu用户 As String = "", Optional ByVal bianhao编号规则 As String = "")
        bName = Name项目名
        Me.BzHangt = zt账套
        Me.bzt = zt主体
        Me.bYHbid = YongHu用户
        ' Each non-empty scope argument adds an equality clause, joined with "and", with single
        ' quotes doubled; for example, project "A" and user "u" give " XiangMu='A'  and YongHu='u'
        ' ".
        Dim sql条件 As String
        sql条件 = ""
        ' ssLie and ssZhi collect matching column names and labels. When the project name is
        ' empty, ssLie starts with a comma, for example ",Zhangtao".
        Dim ssLie As String = ""
        Dim ssZhi As String = ""
        If Name项目名 <> "" Then
            ssLie = "XiangMu"
            ssZhi = Name项目名
            If sql条件 = "" Then
                sql条件 = " XiangMu='" & Replace(Name项目名, "'", "''") & "' "
            Else
                sql条件 = sql条件 & " and XiangMu='" & Replace(Name项目名, "'", "''") & "' "
            End If
        End If
        If zt账套 <> "" Then
            ssLie = ssLie & ",Zhangtao"
            ssZhi = ssZhi & ",账套"
            If sql条件 = "" Then
                sql条件 = " Zhangtao='" & Replace(zt账套, "'", "''") & "' "
            Else
                sql条件 = sql条件 & " and Zhangtao='" & Replace(zt账套, "'", "''") & "' "
            End If
        End If
        If zt主体 <> "" Then
            ssLie = ssLie & ",zhuti"
            ssZhi = ssZhi & ",主体"
            If sql条件 = "" Then
                sql条件 = " zhuti='" & Replace(zt主体, "'", "''") & "' "
            Else
                sql条件 = sql条件 & " and zhuti='" & Replace(zt主体, "'", "''") & "' "
            End If
        End If
        If YongHu用户 <> "" Then
            ssLie = ssLie & ",YongHu"
            ssZhi = ssZhi & ",用户名"
            If sql条件 = "" Then
                sql条件 = " YongHu='" & Replace(YongHu用户, "'", "''") & "' "
            Else
                sql条件 = sql条件 & " and YongHu='" & Replace(YongHu用户, "'", "''") & "' "
            End If
        End If
        bty.Col(TongYong.TongYongData.sx属性.条件) = sql条件
        bty.Col(TongYong.TongYongData.sx属性.单表) = "GGJiLu"
        bty.Col(TongYong.TongYongData.sx属性.id) = "bid"
        bty.Col(TongYong.TongYongData.sx属性.编号) = "bianhao"
        bty.Col(TongYong.TongYongData.sx属性.Name) = "name"
        bty.Col(TongYong.TongYongData.sx属性.Name1) = "名称"
        bty.Col(TongYong.TongYongData.sx属性.NameZhi) = Name项目名
        bty.Col(TongYong.TongYongData.sx属性.SSLie) = ssLie
        bty.Col(TongYong.TongYongData.sx属性.SSzhi) = ssZhi
        bty.Col(TongYong.TongYongData.sx属性.FXiang无则增加列) = "Tag,Text,Beizhu,Guanlian1,Guanlian2,meShijian,shu,JingE,XingHao"
        bty.Col(TongYong.TongYongData.sx属性.Mo机) = "MoJi"
        bty.Col(TongYong.TongYongData.sx属性.Shijian) = "Shijian"
        bty.Col(TongYong.TongYongData.sx属性.表名) = Name项目名
        bty.Col(TongYong.TongYongData.sx属性.表名Name) = "name"
        bty.Col(TongYong.TongYongData.sx属性.表名Name1) = "名称"

        bty.Col(TongYong.TongYongData.sx属性.表名称) = "名称"
        bty.Col(TongYong.TongYongData.sx属性.表名称Name) = "name"
        ' An empty rule sets 编号规则 to "1". Otherwise 编号规则 is cleared and the rule text is passed
        ' through FXiang属性.
        If bianhao编号规则 = "" Then
            bty.Col(TongYong.TongYongData.sx属性.编号规则) = "1"
        Else
            bty.Col(TongYong.TongYongData.sx属性.编号规则) = ""
            bty.Col(TongYong.TongYongData.sx属性.FXiang属性) = bianhao编号规则
        End If
    End Sub
    Public Sub Add()
        ' Clearing the id puts the object in add mode, so the next save creates a row instead of
        ' overwriting.
        bDangQian = ""
        RaiseEvent Add增加时()
    End Sub
    Public Function Del(ByVal bid As String) As String
        ' Passes the bid with fixed extra arguments and returns the helper's result string
        ' unchanged.
        Return bty.del(bid, False, "", False, "")
    End Function
    Public ReadOnly Property dq当前模式() As Ms当前模式
        Get
            If bDangQian = "" Then
                Return Ms当前模式.增加模式
            Else
                Return Ms当前模式.修改模式
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fills every data column, using "" for omitted optional values. Returns the string produced
    ''' by bty.update.
    ''' </summary>
    Public Function save(ByVal bianhao As String, ByVal Name As String, Optional ByVal Tag As String = "", Optional ByVal Text As String = "", Optional ByVal Beizhu As String = "", Optional ByVal Guanlian1 As String = "", Optional ByVal Guanlian2 As String = "", Optional ByVal meShijian As String = "", Optional ByVal shu As String = "", Optional ByVal JingE As String = "", Optional ByVal XingHao As String = "") As String
        Dim sReturn As String = ""
        ' Only in add mode is bty.Add called before the fields are set; in edit mode the fields go
        ' into the row loaded by Edit.
        If bDangQian = "" Then
            bty.Add()
        End If
        bty.GBRow("bianhao") = bianhao
        bty.GBRow("Name") = Name
        bty.GBRow("Tag") = Tag
        bty.GBRow("Text") = Text
        bty.GBRow("XingHao") = XingHao
        bty.GBRow("Beizhu") = Beizhu
        bty.GBRow("Guanlian1") = Guanlian1
        bty.GBRow("Guanlian2") = Guanlian2
        bty.GBRow("meShijian") = meShijian
        bty.GBRow("shu") = shu
        bty.GBRow("JingE") = JingE
        ' XiangMu is always written, while the three optional scope columns are written only when
        ' they were given to the constructor, so the row matches the constructor's filter.
        bty.GBRow("XiangMu") = bName
        If BzHangt <> "" Then
            bty.GBRow("Zhangtao") = BzHangt
        End If
        If bzt <> "" Then
            bty.GBRow("zhuti") = bzt
        End If
        If bYHbid <> "" Then
            bty.GBRow("YongHu") = bYHbid
        End If
        ' bDangQian is not changed here, so after a save in add mode the next save also starts a
        ' new row.
        sReturn = bty.update("")

        Return sReturn
    End Function
    Public Function Edit(ByVal bid As String) As String
        Dim SReturn As String
        Dim sFanhui As String = ""
        ' An empty result from bty.edit counts as success and records the bid. Any other text is
        ' returned to the caller, and the current mode stays as it was.
        SReturn = bty.edit(bid)
        If SReturn = "" Then
            bDangQian = bid
        Else
            sFanhui = SReturn
        End If
        Return sFanhui
    End Function
    ''' <summary>
    ''' In add mode this returns "" for every column, without touching bty.
    ''' </summary>
    Default Public ReadOnly Property GetZhi(ByVal lie As Lie数据列) As String
        Get
            Dim sReturn As String = ""
            If bDangQian <> "" Then
                sReturn = bty.GBRow(GetLiename(lie))
            Else
            End If
            Return sReturn
        End Get
    End Property
    Private Function GetLiename(ByVal lie As Lie数据列) As String
        ' Every enum member has a case. A value outside the enum returns Nothing.
        GetLiename = Nothing
        Select Case lie
            Case Lie数据列.name
                Return "name"
            Case Lie数据列.Tag
                Return "Tag"
            Case Lie数据列.Text
                Return "Text"
            Case Lie数据列.XingHao
                Return "XingHao"
            Case Lie数据列.Beizhu
                Return "Beizhu"
            Case Lie数据列.Guanlian1
                Return "Guanlian1"
            Case Lie数据列.Guanlian2
                Return "Guanlian2"
            Case Lie数据列.meShijian
                Return "meShijian"
            Case Lie数据列.shu
                Return "shu"
            Case Lie数据列.JingE
                Return "JingE"
            Case Lie数据列.bianhao
                Return "bianhao"
        End Select
    End Function
End Class
