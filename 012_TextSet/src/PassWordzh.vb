''' <summary>
''' Turns a string into a comma-separated list of character codes, each lowered by Cha, and ends the
''' list with the string's length. Decoding gets the item count from TS.ZuShu, reads items 1 to
''' count-1 with TS.QuShu and adds Cha back, which skips the trailing length. With the boolean flag
''' set, either direction is simply applied twice. Empty input gives "". Example: "AB" with Cha 1
''' encodes to "64,65,2".
''' </summary>
Public Class PassWordzh
    Dim TS As New TextSet
    Public Function PassWzh(ByVal pass As String, ByVal FangShi As String, ByVal Cha As Integer, Optional ByVal qiangjiao增强 As Boolean = False) As String 'Pass加密解密
        Dim a As Integer, b As Integer
        PassWzh = ""
        On Error Resume Next
        If Not pass = "" Then
            If Not qiangjiao增强 Then
                If FangShi = "加" Then
                    a = Len(pass)
                    For b = 1 To a
                        PassWzh = PassWzh & Trim(Str(Asc(Mid(pass, b, 1)) - Cha)) & ","
                    Next b
                    PassWzh = PassWzh & a
                End If
                If FangShi = "解" Then
                    a = TS.ZuShu(pass)
                    For b = 1 To a - 1
                        PassWzh = PassWzh & Chr(Int(TS.QuShu(pass, b)) + Cha)
                    Next b
                End If
            Else
                If FangShi = "加" Then
                    PassWzh = PassWzh(PassWzh(pass, "加", Cha, False), "加", Cha, False)
                End If
                If FangShi = "解" Then
                    PassWzh = PassWzh(PassWzh(pass, "解", Cha, False), "解", Cha, False)
                End If
            End If
        End If
    End Function
End Class
