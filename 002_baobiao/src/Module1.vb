Imports System.Data.SqlClient

''' <summary>
''' Report-module globals: the connection handed over by fuzhi.Fuzhi赋值, the data-table name of a
''' template, the copy buffer of ShowTab and the last pick of select选择表.
''' </summary>
Public Module Module1
    ' Friend: 001 KongZhi imports baobiao, and a public Conn here would hide gl.Module1.Conn it hands over.
    Friend Conn As SqlConnection

    ''' <summary>选择表时用户上次看的是报表体系还是我的报表</summary>
    Public Enum yx用户的选择
        b报表体系
        i我的报表
    End Enum
    Public g_JLYongHu用户选择 As yx用户的选择 = yx用户的选择.b报表体系

    Public G_JL上次主表bid As String = ""
    Public G_JL上次条件 As String = ""

    Public G_FuZhiTab As DataTable
    Public G_FuZhiR As Integer
    Public G_FuZhic As Integer
    Public G_FuzhiBanNeiRong As Object

    ''' <summary>Runs a select with its values as parameters @p0, @p1 ... on Conn.</summary>
    Friend Function SqlTab(ByVal sql As String, ByVal ParamArray v() As String) As DataTable
        Dim t As New DataTable
        Call New SqlDataAdapter(SqlCmd(sql, v)).Fill(t)
        Return t
    End Function

    Friend Function SqlExec(ByVal sql As String, ByVal ParamArray v() As String) As Integer
        Dim c As SqlCommand = SqlCmd(sql, v)
        If Conn.State <> ConnectionState.Open Then Conn.Open()
        Try
            Return c.ExecuteNonQuery()
        Finally
            Conn.Close()
        End Try
    End Function

    Private Function SqlCmd(ByVal sql As String, ByVal v() As String) As SqlCommand
        Dim c As New SqlCommand(sql, Conn)
        For i As Integer = 0 To v.Length - 1
            c.Parameters.AddWithValue("@p" & i, If(v(i), ""))
        Next
        Return c
    End Function

    ''' <summary>
    ''' The data table of a template: TabSet gives a template the bid plus its table number
    ''' (bty.update(no)) and shows the number as Mid(bid, 21), so the table is BaoBiaoShuJu + that.
    ''' </summary>
    Public Function GetBaoBiaoShuJuName(ByVal mobanbid As String) As String
        Return "BaoBiaoShuJu" & Trim(Mid(mobanbid, 21))
    End Function
End Module
