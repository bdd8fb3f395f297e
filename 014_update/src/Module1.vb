''' <summary>
''' 更新程序的全局变量: the connection Form1 and DataTableBuilder share, the program folder, and what
''' Gengxinglei reports back (g_YiYou: the keys filename|Banben|Lujing done so far, joined with ",";
''' G_UPdataShuliang: how many files it wrote).
''' </summary>
Public Module Module1
    Public Conn As New System.Data.SqlClient.SqlConnection
    Public bxg_XTML As String = ""
    Public G_LuJing As String = ""
    Public g_YiYou As String = ""
    Public G_UPdataShuliang As Integer
End Module
