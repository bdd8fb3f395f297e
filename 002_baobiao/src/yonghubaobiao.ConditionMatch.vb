' Decides whether a condition table matches the condition string TJ, for the yonghubaobiao report
' class. Each row's expected value is compared with the value that bxmmblei.Getz值for等于条件 returns
' for that row's 条件 and TJ. Option Strict Off lets the row cells, which are Objects, be compared
' directly with strings.
Option Strict Off
Imports System.Data.OleDb
Imports FlexCell

Partial Public Class yonghubaobiao
    
    ''' <summary>
    ''' Starts as True and returns False at the first row that rejects. An empty table therefore
    ''' returns True.
    ''' </summary>
    Private Function ChuZhi垂直区配(ByVal Tjtab As DataTable, ByVal TJ As String) As Boolean
        ChuZhi垂直区配 = True
        Dim j As Integer = 0
        For i = j To Tjtab.Rows.Count - 1
            ' A row whose 值 is one of these three markers is judged against its 本表值 column instead
            ' of the plain 值 column.
            If Tjtab.Rows(i)("值") = "#本期之前值" Or Tjtab.Rows(i)("值") = "#不含本表值" Or Tjtab.Rows(i)("值") = "#所有条件值" Then
                Dim jb As Boolean = False
                Dim zt值 As String, zt条件值 As String
                '首先判债条件是不是年月等
                Select Case Tjtab.Rows(i)("值")
                    Case "#本期之前值"
                        If Tjtab.Rows(i)("条件") = "年" Or Tjtab.Rows(i)("条件") = "月" Or Tjtab.Rows(i)("条件") = "日" Or Tjtab.Rows(i)("条件") = "季" Then
                            zt值 = Tjtab.Rows(i)("本表值").ToString()
                            zt条件值 = bxmmblei.Getz值for等于条件(TJ, Tjtab.Rows(i)("条件"), True)
                            ' Val compares the values as numbers, so 本表值 "2023" against a
                            ' condition value of "2024" gives 2023 <= 2024 and rejects.
                            ' Non-numeric text becomes 0.
                            If Val(zt值) <= Val(zt条件值) Then
                                '找到一个符合条件，不进行计算
                                ChuZhi垂直区配 = False
                                Exit Function '跳出不进行计算
                            End If
                        Else
                            zt值 = Tjtab.Rows(i)("本表值").ToString()
                            zt条件值 = bxmmblei.Getz值for等于条件(TJ, Tjtab.Rows(i)("条件"), True)
                            ' For conditions other than 年, 月, 日 and 季, only an exact string match
                            ' rejects.
                            If zt值 = zt条件值 Then
                                '找到一个符合条件，不进行计算
                                ChuZhi垂直区配 = False
                                Exit Function '跳出不进行计算
                            End If
                        End If
                    Case "#不含本表值"
                        zt值 = Tjtab.Rows(i)("本表值").ToString()
                        zt条件值 = bxmmblei.Getz值for等于条件(TJ, Tjtab.Rows(i)("条件"), True)
                        If zt值 = zt条件值 Then
                            '找到一个符合条件，不进行计算
                            ChuZhi垂直区配 = False
                            Exit Function '跳出不进行计算
                        End If
                    ' This marker never rejects, so the row is skipped.
                    Case "#所有条件值"
                        '全部条件，不要做条件处理
                    Case Else

                End Select
            Else


                Dim zt值 As String, zt条件值 As String
                zt值 = Tjtab.Rows(i)("值").ToString()
                zt条件值 = bxmmblei.Getz值for等于条件(TJ, Tjtab.Rows(i)("条件"), True)
                ' An ordinary row must match exactly; any difference rejects.
                If zt值 <> zt条件值 Then
                    '找到一个符合条件，不进行计算
                    ChuZhi垂直区配 = False
                    Exit Function '跳出不进行计算
                End If
            End If
        Next

    End Function
End Class
