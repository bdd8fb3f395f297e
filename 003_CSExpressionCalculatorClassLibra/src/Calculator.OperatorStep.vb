' Reduces one operation inside an encoded expression string: it finds the leftmost operator of the
' requested kind, cuts out the operand text on each side, resolves both operands to values, and
' splices a result token back into the string. An operand is either a literal or a bracketed token
' such as "[3€]", "[3$]" or "[3?]", whose number indexes the shared NumberV, StrV or DateV arrays.
' Each successful call appends its result to one of those arrays and raises NumberN, StrN or DateN
' to match. A scan copy of the expression, with every operator turned into a comma, is kept the
' same length as the real string, so a position found in one can be used in the other. Failures
' are reported through ERRORTF and ERRORN.
Imports System.Math
Imports System.Data.OleDb

Partial Public Class Calculator

#Region "【四则运算】"

    Private Function 四则运算执行(ByVal str1 As String, ByVal str2 As String)
        Dim pos As Object, pos1, pos2 As Integer, pos3, pos4, pos5 As Object, stt As String = ""

        On Error GoTo ERRORGO
        Do Until InStr(str1, "  ") = 0
            str1 = Replace(str1, "  ", "")
        Loop
        ' "[-" becomes the single character "{" in str1 before tmp is copied, so both strings
        ' share the change. EA/EB hide exponent signs, as in 1E-5, from the operator scan without
        ' changing length.
        str1 = Replace(str1, "[-", "{")
        Dim tmp As Object = Replace(str1, "E+", "EA")
        tmp = Replace(tmp, "E-", "EB")

        Do Until InStr(tmp, "``") = 0
            tmp = Replace(tmp, "``", "")
        Loop
        ' Sign runs are collapsed in str1 and tmp together so that positions in the two strings
        ' stay aligned.
        Do Until InStr(tmp, "--") = 0
            tmp = Replace(tmp, "--", "+")
            str1 = Replace(str1, "--", "+")
        Loop
        Do Until InStr(tmp, "++") = 0
            tmp = Replace(tmp, "++", "+")
            str1 = Replace(str1, "++", "+")
        Loop
        Do Until InStr(tmp, "+-") = 0
            tmp = Replace(tmp, "+-", "-")
            str1 = Replace(str1, "+-", "-")
        Loop
        Do Until InStr(tmp, "-+") = 0
            tmp = Replace(tmp, "-+", "-")
            str1 = Replace(str1, "-+", "-")
        Loop
        ' A minus right after another operator is a unary sign. Turning it into "{" keeps it out
        ' of the delimiter set, so in "2*-3" the right operand reads "{3" and later "-3".
        tmp = Replace(tmp, "*-", "*{")
        tmp = Replace(tmp, "/-", "/{")
        tmp = Replace(tmp, "\-", "\{")
        tmp = Replace(tmp, "%-", "%{")
        tmp = Replace(tmp, "^-", "^{")
        tmp = Replace(tmp, "=-", "={")
        tmp = Replace(tmp, ">-", ">{")
        tmp = Replace(tmp, "<-", "<{")
        tmp = Replace(tmp, "}-", "}{")
        tmp = Replace(tmp, ":-", ":{")
        tmp = Replace(tmp, ";-", ";{")
        tmp = Replace(tmp, "`-", "`{")
        tmp = Replace(tmp, "&-", "&{")
        tmp = Replace(tmp, Convert.ToChar(20) + "-", Convert.ToChar(20) + "{")
        tmp = Replace(tmp, Convert.ToChar(19) + "-", Convert.ToChar(19) + "{")
        tmp = Replace(tmp, "|-", "|{")
        tmp = Replace(tmp, "!-", "!{")
        tmp = Replace(tmp, "~-", "~{")
        tmp = Replace(tmp, "'-", "'{")
        ' Every operator character becomes a comma, so an operand is simply the text between two
        ' commas (or a string end).
        tmp = Replace(tmp, "+", ",")
        tmp = Replace(tmp, "-", ",")
        tmp = Replace(tmp, "*", ",")
        tmp = Replace(tmp, "/", ",")
        tmp = Replace(tmp, "\", ",")
        tmp = Replace(tmp, "%", ",")
        tmp = Replace(tmp, "^", ",")
        tmp = Replace(tmp, "=", ",")
        tmp = Replace(tmp, ">", ",")
        tmp = Replace(tmp, "<", ",")
        tmp = Replace(tmp, "}", ",")
        tmp = Replace(tmp, ":", ",")
        tmp = Replace(tmp, ";", ",")
        tmp = Replace(tmp, "`", ",")
        tmp = Replace(tmp, "&", ",")
        tmp = Replace(tmp, Convert.ToChar(20), ",")
        tmp = Replace(tmp, Convert.ToChar(19), ",")
        tmp = Replace(tmp, "|", ",")
        tmp = Replace(tmp, "!", ",")
        tmp = Replace(tmp, "~", ",")
        tmp = Replace(tmp, "'", ",")
        tmp = Replace(tmp, "@", ",")
        tmp = Replace(tmp, "e", "E")

        ' Taking the leftmost of the pair gives left-to-right order within one precedence level.
        ' In "5-2+1", "-" at 2 beats "+" at 4, so 5-2 is done first.
        If str2 = "+-" Then
            pos1 = InStr(str1, "+") : pos2 = InStr(str1, "-")
            If pos1 = 0 And pos2 = 0 Then
                pos = 0
            ElseIf (pos1 < pos2 And pos1 <> 0) Or (pos2 = 0) Then
                stt = "+" : pos = pos1
            ElseIf (pos2 < pos1 And pos2 <> 0) Or (pos1 = 0) Then
                stt = "-" : pos = pos2
            End If
        End If
        If str2 = "*/" Then
            pos1 = InStr(str1, "*") : pos2 = InStr(str1, "/")
            If pos1 = 0 And pos2 = 0 Then
                pos = 0
            ElseIf (pos1 < pos2 And pos1 <> 0) Or (pos2 = 0) Then
                stt = "*" : pos = pos1
            ElseIf (pos2 < pos1 And pos2 <> 0) Or (pos1 = 0) Then
                stt = "/" : pos = pos2
            End If
        End If
        If str2 = "比较" Then
            pos = 0
            pos1 = InStr(str1, "=")
            pos2 = InStr(str1, ">")
            pos3 = InStr(str1, "<")
            pos4 = InStr(str1, ":")
            pos5 = InStr(str1, ";")
            Dim pos6 As Object = InStr(str1, "}")
            Dim pos7 As Object = InStr(str1, Convert.ToChar(19))
            ' The chain keeps the smallest non-zero position. If all are zero, pos ends at 0 and
            ' the early exit below returns str1.
            If (pos1 < pos And pos1 <> 0) Or (pos = 0) Then pos = pos1 : stt = "="
            If (pos2 < pos And pos2 <> 0) Or (pos = 0) Then pos = pos2 : stt = ">"
            If (pos3 < pos And pos3 <> 0) Or (pos = 0) Then pos = pos3 : stt = "<"
            If (pos4 < pos And pos4 <> 0) Or (pos = 0) Then pos = pos4 : stt = ":"
            If (pos5 < pos And pos5 <> 0) Or (pos = 0) Then pos = pos5 : stt = ";"
            If (pos6 < pos And pos6 <> 0) Or (pos = 0) Then pos = pos6 : stt = "}"
            If (pos7 < pos And pos7 <> 0) Or (pos = 0) Then pos = pos7 : stt = Convert.ToChar(19)
        End If
        ' Single operators such as "^", "\", "%", "`" or "&" are located directly.
        If stt = "" Then
            pos1 = InStr(str1, str2)
            If pos1 = 0 Then
                pos = 0
            Else
                stt = str2
                pos = pos1
            End If
        End If

        If pos = 0 Then 四则运算执行 = str1 : Exit Function

        ' Splitting tmp at a position found in str1 only works because the two strings have equal
        ' length.
        Dim lstr As Object = Mid((tmp), 1, pos - 1)
        Dim rstr As Object = Mid((tmp), pos + 1)

        Dim litr As Object, ritr As Object
        litr = InStrRev(lstr, ",")
        ritr = InStr(rstr, ",")
        Dim lstr1 As Object = Mid(lstr, litr + 1)
        Dim rstr1 As Object
        If ritr <> 0 Then
            rstr1 = Mid(rstr, 1, ritr - 1)
        Else
            rstr1 = Mid(rstr, 1)
        End If
        ' Negative signs are restored and brackets stripped, so "[2€]" becomes "2€" and "{5"
        ' becomes "-5".
        lstr1 = Replace(lstr1, "{", "[-")
        rstr1 = Replace(rstr1, "{", "[-")
        lstr1 = Replace(lstr1, "[", "")
        lstr1 = Replace(lstr1, "]", "")
        rstr1 = Replace(rstr1, "[", "")
        rstr1 = Replace(rstr1, "]", "")
        lstr1 = Replace(lstr1, "EA", "E+")
        lstr1 = Replace(lstr1, "EB", "E-")
        rstr1 = Replace(rstr1, "EA", "E+")
        rstr1 = Replace(rstr1, "EB", "E-")

        ' "`" is unary Not; a left operand there raises error 4.
        If lstr1 <> "" And stt = "`" Then
            ERRORN = 4 : ERRORTF = True
            Exit Function
        End If
        lstr1 = CStr(lstr1) : rstr1 = CStr(rstr1)
        ' When a string token meets a date token and the string parses as a date, the string is
        ' copied into DateV so both sides are compared or combined as dates.
        If InStr(rstr1, "?") <> 0 And InStr(lstr1, "$") <> 0 Then
            If IsDate(StrV(Val(Left(lstr1, Len(lstr1) - 1)))) Then
                DateN = DateN + 1
                ReDim Preserve DateV(DateN)
                DateV(DateN) = StrV(Val(Left(lstr1, Len(lstr1) - 1)))
                lstr1 = Str(DateN) + "?"
            End If
        End If
        If InStr(rstr1, "$") <> 0 And InStr(lstr1, "?") <> 0 Then
            If IsDate(StrV(Val(Replace(rstr1, "$", "")))) Then
                DateN = DateN + 1
                ReDim Preserve DateV(DateN)
                DateV(DateN) = StrV(Val(Replace(rstr1, "$", "")))
                rstr1 = Str(DateN) + "?"
            End If
        End If
        ' Boolean text becomes -1/0 on both sides for arithmetic and logical operators. For +, -
        ' and Not only the right side is converted.
        If stt <> "-" And stt <> "+" And str2 <> "`" And str2 <> "比较" Then
            lstr1 = Replace(lstr1, "TRUE", "-1")
            lstr1 = Replace(lstr1, "FALSE", "0")
            rstr1 = Replace(rstr1, "TRUE", "-1")
            rstr1 = Replace(rstr1, "FALSE", "0")
        End If
        If stt = "-" Or stt = "+" Or str2 = "`" Then
            rstr1 = Replace(rstr1, "TRUE", "-1")
            rstr1 = Replace(rstr1, "FALSE", "0")
        End If
        ' A missing left operand under +/- becomes 0, so a leading "-5" evaluates as 0-5.
        ' Elsewhere a missing operand is error 14.
        If lstr1 = "" And (stt = "+" Or stt = "-") Then
            lstr1 = 0
        ElseIf lstr1 = "" And str2 <> "`" Then
            ERRORTF = True : ERRORN = 14
            Exit Function
        End If
        If rstr1 = "" Then ERRORTF = True : ERRORN = 14 : Exit Function
        Dim rsp As Boolean = False
        If Mid(lstr1, 1, 1) = "-" Then
            lstr1 = Trim(lstr1) : rsp = True
        End If
        Dim rst1 As Object, lst1 As Object, tmp1 As Object
        ' The token suffix picks the store, and Val of the text before it is the index. Anything
        ' else must convert with CDbl, or the error handler fires.
        If InStr(rstr1, "$") <> 0 Then
            rst1 = StrV(Val(Left(rstr1, Len(rstr1) - 1)))
        ElseIf InStr(rstr1, "?") <> 0 Then
            rst1 = DateV(Val(Left(rstr1, Len(rstr1) - 1)))
        ElseIf InStr(rstr1, "€") <> 0 Then
            rst1 = NumberV(Val(Left(rstr1, Len(rstr1) - 1)))
        Else
            rst1 = CDbl(rstr1)
        End If
        If InStr(lstr1, "$") <> 0 Then
            lst1 = StrV(Val(Left(lstr1, Len(lstr1) - 1)))
        ElseIf InStr(lstr1, "?") <> 0 Then
            lst1 = DateV(Val(Left(lstr1, Len(lstr1) - 1)))
        ElseIf InStr(lstr1, "€") <> 0 Then
            lst1 = NumberV(Val(Left(lstr1, Len(lstr1) - 1)))
        Else
            lst1 = CDbl(lstr1)
        End If

        ' ":" is >=, ";" is <=, "}" is <>. Character 20 concatenates and character 19 applies
        ' Like.
        Select Case stt
            Case "+" : tmp1 = lst1 + rst1
            Case "-" : tmp1 = lst1 - rst1
            Case "*" : tmp1 = lst1 * rst1
            Case "/" : tmp1 = lst1 / rst1
            Case "=" : tmp1 = (lst1 = rst1)
            Case ">" : tmp1 = (lst1 > rst1)
            Case "<" : tmp1 = (lst1 < rst1)
            Case ":" : tmp1 = (lst1 >= rst1)
            Case ";" : tmp1 = (lst1 <= rst1)
            Case "}" : tmp1 = (lst1 <> rst1)
            Case "\" : tmp1 = lst1 \ rst1
            Case "^" : tmp1 = lst1 ^ rst1
            Case "%" : tmp1 = lst1 Mod rst1
            Case "`" : tmp1 = Not (rst1) : Lj = True
            Case "&" : tmp1 = lst1 And rst1
            Case Convert.ToChar(20) : tmp1 = lst1 & rst1
            Case "|" : tmp1 = lst1 Or rst1
            Case "!" : tmp1 = lst1 Xor rst1
            Case Convert.ToChar(19) : tmp1 = lst1 Like rst1
        End Select

        ' Numeric results go to NumberV, except when both operands are string tokens joined by "+"
        ' or concatenation. That case falls through to StrV, so strings are not re-read as
        ' numbers.
        If IsNumeric(tmp1) And Not (((InStr(rstr1, "$") <> 0) And (InStr(lstr1, "$") <> 0)) And (stt = Convert.ToChar(20) Or stt = "+")) Then
            NumberN = NumberN + 1
            ReDim Preserve NumberV(NumberN)
            NumberV(NumberN) = CDbl(tmp1)
            ' The text through the left delimiter and from the right delimiter onward is kept. For
            ' "2*3+4": litr=0, pos=2, ritr=2, so the result is the token plus Mid(str1,4), giving
            ' "[n€]+4".
            If ritr <> 0 Then
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(NumberN)) + "€]" + Mid(str1, pos + ritr)
            Else
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(NumberN)) + "€]"
            End If
        ElseIf IsDate(tmp1) And Not (((InStr(rstr1, "$") <> 0) And (InStr(lstr1, "$") <> 0)) And (stt = Convert.ToChar(20) Or stt = "+")) Then
            DateN = DateN + 1
            ReDim Preserve DateV(DateN)
            DateV(DateN) = tmp1
            If ritr <> 0 Then
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(DateN)) + "?]" + Mid(str1, pos + ritr)
            Else
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(DateN)) + "?]"
            End If
        Else
            StrN = StrN + 1
            ReDim Preserve StrV(StrN)
            StrV(StrN) = tmp1
            If ritr <> 0 Then
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(StrN)) + "$]" + Mid(str1, pos + ritr)
            Else
                四则运算执行 = Mid(str1, 1, litr) + "[" + Trim(Str(StrN)) + "$]"
            End If
        End If
        四则运算执行 = Replace(四则运算执行, "[-", "{")
        四则运算执行 = Replace(四则运算执行, "", "[")
        四则运算执行 = Replace(四则运算执行, "", "]")
        四则运算执行 = Replace(四则运算执行, "E+", "EA")
        ' The result is re-encoded with "{", EA and EB, matching the form used for scanning.
        Return Replace(四则运算执行, "E-", "EB")
' Any runtime error, such as a failed CDbl or an integer division by zero, lands here. It records
' Err.Number in ERRORN and sets ERRORTF.
ERRORGO:
        ERRORN = Err.Number
        四则运算执行 = "ERROR#" + Str(Err.Number)
        ERRORTF = True
    End Function

#End Region

End Class
