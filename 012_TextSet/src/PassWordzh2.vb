''' <summary>
''' Encodes a string as comma-separated character codes, each lowered by a random offset from the
''' given difference up to just under twice it, or 2×difference+666 when that offset comes out 0. A
''' trailing check value (last code minus offset plus difference) lets decoding recover the offset:
''' it subtracts the last code and the difference from that tail, then negates the result. Example:
''' "AB" with difference 10 and offset 12 gives "53,54,52". Decoding that text yields offset 12 and
''' then "AB".
''' </summary>
Public Class PassWordzh2
    Dim TS As New TextSet
    Public Function Pass加密(ByVal pass As String, ByVal shuzhicha数值差 As Integer) As String 'Pass加密解密
        Dim a As Integer, b As Integer, c As Integer
        Pass加密 = ""
        On Error Resume Next
        a = Int(Rnd() * shuzhicha数值差 + shuzhicha数值差)
        If a = 0 Then a = shuzhicha数值差 + shuzhicha数值差 + 666
        If pass = "" Then Pass加密 = "" : Exit Function
        b = Len(pass)
        Dim duxiao As Integer
        For c = 1 To b
            If c = b Then
                duxiao = Int(Trim(Str(Asc(Mid(pass, c, 1)) - a)))
                Pass加密 = Pass加密 & Trim(Str(Asc(Mid(pass, c, 1)) - a))
            Else
                Pass加密 = Pass加密 & Trim(Str(Asc(Mid(pass, c, 1)) - a)) & ","
            End If
        Next c
        Pass加密 = Pass加密 & "," & Trim(Str(duxiao - a + shuzhicha数值差))
    End Function
    Public Function Pass解密(ByVal pass As String, ByVal shuzhicha数值差 As Integer) As String 'Pass加密解密
        Dim a As Integer, b As Integer, c As Integer
        Pass解密 = ""
        On Error Resume Next
        If pass = "" Then Pass解密 = "" : Exit Function
        b = TS.ZuShu(pass)
        If b = 1 Then Pass解密 = "" : Exit Function
        a = -Int(Val(TS.QuShu(pass, b)) - Val(TS.QuShu(pass, b - 1)) - shuzhicha数值差)
        b = b - 1
        For c = 1 To b
            Pass解密 = Pass解密 & Chr(Int(TS.QuShu(pass, c)) + a)
        Next c
    End Function
End Class
