' Sets the shared connection's string; call this before any database method.
Imports System.Data.SqlClient
Public Class fuzhi数据库引用
    Public Sub Fuzhi赋值(ByVal GetConnStr As String)
        Gconn.ConnectionString = GetConnStr
    End Sub
End Class
