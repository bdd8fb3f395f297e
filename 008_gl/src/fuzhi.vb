Imports System.Data.SqlClient
''' <summary>
''' Hands the program's connection to gl: everything in gl (gl.gl, shuju数据控制, FileSet文件控制,
''' easyFileSave) works on Module1.Conn. The text is kept in G_XS显示 (cs测试lei shows it).
''' </summary>
Public Class fuzhi
    Public Sub Fuzhi赋值(ByVal GetConn As SqlConnection, Optional ByVal xs显示 As String = "")
        Conn = GetConn
        G_XS显示 = xs显示
    End Sub
End Class
