' Holds program-wide state: one shared SQL connection and system settings.
Imports System.Data.SqlClient
Module Module1
    Structure XiTongSheZhis
        Dim moren默认账套 As String
    End Structure
    Public Gconn As New SqlConnection
    Public G_SheZhi As XiTongSheZhis
End Module
