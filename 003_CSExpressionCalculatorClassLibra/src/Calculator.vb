' Keeps an expression calculator's working state: constant tables for dates, numbers and text with
' their counts, variable names and values, and the token array M; its helper swaps a token that
' carries a type marker for the constant it indexes.
Partial Public Class Calculator
    Private x0 As Integer   '临时变量
    Private y0 As Integer   '临时变量
    Private ERRORTF As Boolean  '是否有计算错误
    Private Lj As Boolean    'T表示调用类中的JQB
    Private ERRORN As Integer '表达出错位置
    Private StrV() As String  '文本常量集
    Private StrN As Integer    '文本常量量
    Private DateV() As Date  '日期常量集
    Private DateN As Integer    '日期常量量
    Private NumberV() As Double  '数值常量集
    Private NumberN As Integer    '数值常量量
    Private 语句号 As Integer   '根据这个数的值提取对应参数串,0或其他
    Private BLValue() As Object  '变量常量集
    Private BLName() As String  '变量名称集
    Private BLN As Integer    '变量量
    Private JD As Integer  '解答指向
    Private JQB As String
    Private Const BLMax As Integer = 255  '设置最多变量数
    Private Const NameLenMax As Integer = 15 '设置变量名称的最大长度值
    ''' <summary>
    ''' Declared with upper bound 114, so it holds FunMax + 1 entries, indices 0 through FunMax.
    ''' </summary>
    Private FunStr(114) As String
    Private Const FunMax As Integer = 114   '设置函数数量
    Private M() As Object
    Private HS As Boolean
    Private 数据提取B As String
    Private Professional As Boolean = False

    Private Sub 解括号辅助(ByRef i As Integer)
        If InStr(M(i), "?") <> 0 Then
            ' Only the last character is dropped, so a token such as "3?" becomes DateV(3), with
            ' Val reading the leading digits.
            M(i) = DateV(Val(Microsoft.VisualBasic.Left(M(i), Microsoft.VisualBasic.Len(M(i)) - 1)))
        End If
        'M(i)是数值常量串时
        If InStr(M(i), "€") <> 0 Then
            M(i) = NumberV(Val(Left(M(i), Len(M(i)) - 1)))
        End If
        '$字符串
        If InStr(M(i), "$") <> 0 Then
            M(i) = StrV(Val(Left(M(i), Len(M(i)) - 1)))
        End If
    End Sub

End Class
