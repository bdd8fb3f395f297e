' Assigns the given SqlConnection to Conn, replacing whatever it held before.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Public Class fuzhi

    Public Sub Fuzhi赋值(ByVal GetConn As SqlConnection)
        Conn = GetConn
    End Sub
End Class
