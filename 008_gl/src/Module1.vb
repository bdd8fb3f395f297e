Imports System.Data.SqlClient
''' <summary>
''' Process-wide state shared by every part: the one SQL Server connection (START builds Connstr from
''' edit.txt and sets Conn and Conn1 from it), the session settings copied to and from gl.gl, and the
''' clocks and flags the main window's timers use.
''' </summary>
Public Module Module1
    Public Conn As New SqlConnection
    Public Conn1 As New SqlConnection
    Public Connstr As String = ""
    '服务器、数据库、用户、密码 (edit.txt 1-4行)
    Public G_ip As String = ""
    Public G_Data As String = ""
    Public G_DataYongHu As String = ""
    Public G_DataMiMa As String = ""
    '程序所在路径
    Public G_LuJing As String = ""
    Public G_moren默认账套 As String = ""
    '本机按服务器校正后的时间、服务器时间、两者之差(秒)
    Public G_MeTime As Date
    Public G_sqlTime As Date
    Public G_TimeCha As Long
    Public G_XiTongSetTime As Integer
    Public G_XiTongSetTimeip As Integer
    Public G_XiTongSetTimeForGengXing As Integer
    Public G_ShuaXinXX As Boolean
    Public G_YiDengLu As Boolean
    Public G_GengXing更新提示 As Boolean
    Public G_frmqidong启动显示 As Form
    Public G_XS显示 As String = ""
    Public G_Shezhi As gl.g设置
    Public G_TY保存 As gl.g_ty通用规则
End Module
