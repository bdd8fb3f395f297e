Imports System.Data.SqlClient
Public Class DataTableBuilder
    ''' <summary>
    ''' Its ZuShu result bounds the column loops, and QuShu(text, n) supplies the n-th column name.
    ''' </summary>
    Public _segmenter As New TextSet.TextSet

    ''' <summary>
    ''' 获取自定义一个数据表的结构
    ''' </summary>
    ''' <param name="bstring">文本设置的变量.</param>
    ''' <param name="bdouble">文本设置的变量.</param>
    ''' <remarks>使用时需 列=分隔符号</remarks>
    Public Function GetNewDateTableStrOrDouble新表(ByVal bstring As String, ByVal bdouble As String) As DataTable
        ' String columns always come before Double columns. An empty argument adds no columns of
        ' that type, so two empty arguments give a table with no columns.
        GetNewDateTableStrOrDouble新表 = New DataTable
        Dim ii, iii, iiii As Integer
        If bstring <> "" Then
            iii = _segmenter.ZuShu(bstring)
            For ii = 1 To iii
                GetNewDateTableStrOrDouble新表.Columns.Add(_segmenter.QuShu(bstring, ii), Type.GetType("System.String"))
            Next
        End If
        If bdouble <> "" Then
            iiii = _segmenter.ZuShu(bdouble)
            For ii = 1 To iiii
                GetNewDateTableStrOrDouble新表.Columns.Add(_segmenter.QuShu(bdouble, ii), Type.GetType("System.Double"))
            Next
        End If
    End Function

    ''' <summary>
    ''' 获取一个表
    ''' </summary>
    ''' <param name="sqls">语句</param>
    ''' <remarks>[天天常用]</remarks>
    Public Function GetDataTable(ByVal sqls As String) As DataTable
        ' The connection is opened here and never closed, so it stays open after Fill and later
        ' calls reuse it.
        If Conn.State = ConnectionState.Closed Then
            Conn.Open()
        End If
        Dim da As New SqlDataAdapter(sqls, Conn)
        Dim ds As New DataSet
        ' The results go into a new DataSet as a table named "b", which is the table returned.
        da.Fill(ds, "b")
        Return ds.Tables("b")
    End Function
End Class
