' Holds the shared settings, lookup tables and expression calculator of the yonghubaobiao report
' class, along with a row filter and the constructor. Gettab筛选 copies the rows of a source
' DataTable that pass every column condition, and an optional inclusive date range, into an empty
' clone. The constructor stores year, month and day strings and can prepare a table for recording
' references.
Imports System.Data.OleDb
Imports CSExpressionCalculatorClassLibrary

Partial Public Class yonghubaobiao

    Private GetTabCell取数方法 As GetTabCell取值的方法 = GetTabCell取值的方法.d单格
    Private GJLGetTabSQL As String = "" '只有分公司才能用的全局变量
    Private GJLGetTabDataTab As New DataTable 'tssubbb数据表copy
    Private bGetTabCell计算方式 As GetTabCell取值的方法 = GetTabCell取值的方法.getsql
    Private SQl为or As Boolean = True
    Public GetTinYong得到引用表 As New DataTable

    Public BiaoJian已表间取数 As Boolean = False
    Private bxmmblei As New MoBanAndZiBiao
    Public bxTianChong填充时 As Boolean = False
    Public gettabcell返回引用表 As Boolean = False

    Public bGStab As New DataTable
    Public bGLtab As New DataTable
    Private gllei As New gl.gl(True)
    Public BiaoTab关键字 As New DataTable
    Public bFindGetForDyname对应取数 As New DataTable

    ''' <summary>
    ''' Expression calculator from CSExpressionCalculatorClassLibrary, created once per report
    ''' instance.
    ''' </summary>
    Dim b_CSEC As New Calculator

    ''' <summary>
    ''' Declared with upper bound 100, so it has 101 slots, indexed 0 to 100.
    ''' </summary>
    Public hs已有函数(100) As hs函数信息


    ''' <summary>
    ''' Column names in lie and values in yj are parallel lists, so the j-th value is the condition
    ''' for the j-th column. The result is a new table, and the source table is never modified.
    ''' </summary>
    Private Function Gettab筛选(ByVal tab As DataTable, ByVal lie As String, ByVal yj As String, Optional ByVal bh包含下级的列 As String = "", Optional ByVal d1 As String = "", Optional ByVal d2 As String = "", Optional ByVal datelie As String = "") As DataTable
        '条件格式如下：fgs=2004 任意的组合 不能同时给同一列2个条件(只能判断一个条件)
        If Not tab Is Nothing Then
            Dim nTab As New DataTable '建立一个的新表，相同的结构
            nTab = tab.Clone
            '再加上二个日期
            Dim date1 As Date
            Dim date2 As Date
            If d1 <> "" Then
                date1 = gllei.ts.mycdate转为日期格式(d1)
                date2 = gllei.ts.mycdate转为日期格式(d2)
            End If

            ' With an empty column list, the clone is returned with no rows.
            If lie <> "" Then
                Dim n As Integer = gllei.ts.ZuShu(lie)
                Dim nLie(n) As String
                Dim nYj(n) As String
                Dim bHz(n) As Boolean '如果第n个时true的话，也要包含下级的数
                ' A count of zero leaves the function with Nothing rather than an empty table.
                If n = 0 Then Exit Function
                Dim nXj As Integer
                If bh包含下级的列 <> "" Then
                    nXj = gllei.ts.ZuShu(bh包含下级的列)
                End If

                For j As Integer = 1 To n
                    nLie(j) = gllei.ts.QuShu(lie, j)
                    nYj(j) = gllei.ts.QuShu(yj, j)
                    ' A column also named in bh包含下级的列 (compared case-insensitively) switches its
                    ' condition from exact match to prefix match.
                    If nXj > 0 Then
                        For k = 1 To nXj
                            If gllei.ts.QuShu(bh包含下级的列, k).ToLower = nLie(j).ToLower Then
                                bHz(j) = True
                            End If
                        Next
                    End If
                Next
                For j As Integer = 0 To tab.Rows.Count - 1
                    Dim bk As Boolean = False
                    For i As Integer = 1 To n
                        ' An empty condition value puts no restriction on that column.
                        If nYj(i) <> "" Then
                            If bHz(i) = False Then
                                If tab.Rows(j).Item(nLie(i)).ToString.ToLower <> nYj(i).ToLower Then
                                    bk = True
                                    Exit For
                                End If
                            Else
                                ' For a prefix match, condition "10" keeps a row holding "1003",
                                ' because its first two characters are "10", but drops a row
                                ' holding "2003". Both sides are lowercased first.
                                If Microsoft.VisualBasic.Left(tab.Rows(j).Item(nLie(i)).ToString.ToLower, Len(nYj(i))).ToLower <> nYj(i).ToLower Then
                                    bk = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If bk = False Then
                        If datelie <> "" Then
                            ' When a date column is given, rows with a blank date are dropped, and
                            ' both bounds are inclusive.
                            If tab.Rows(j).Item(datelie).ToString <> "" Then
                                If tab.Rows(j).Item(datelie) >= date1 And tab.Rows(j).Item(datelie) <= date2 Then
                                    Dim nrow As DataRow = nTab.NewRow
                                    ' Values are copied by column index, which works because nTab
                                    ' is a clone with the same column order.
                                    For jp As Integer = 0 To tab.Columns.Count - 1
                                        nrow.Item(jp) = tab.Rows(j).Item(jp)
                                    Next
                                    nTab.Rows.Add(nrow)
                                End If
                            End If
                        Else
                            Dim nrow As DataRow = nTab.NewRow
                            For jp As Integer = 0 To tab.Columns.Count - 1
                                nrow.Item(jp) = tab.Rows(j).Item(jp)
                            Next
                            nTab.Rows.Add(nrow)
                        End If
                    End If
                Next
            End If

            Return nTab

        End If
        Return Nothing
    End Function

    Public Sub New(Optional ByVal nian As String = "", Optional ByVal yue As String = "", Optional ByVal ri As String = "", Optional ByVal GeTtabCell返回表 As Boolean = False)
        bNian = nian
        bYue = yue
        bRi = ri
        ' The reference table is built only when the flag is set, with columns for template name,
        ' subtable, cell, condition, status and value.
        If GeTtabCell返回表 Then GetTinYong得到引用表 = gllei.GetNewDateTableStrOrDouble新表("引用的模板名,子表名,单元格,条件,状态,值", "")
    End Sub

End Class
