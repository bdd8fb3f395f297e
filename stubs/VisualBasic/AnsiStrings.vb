' Stand-in for two members of Microsoft.VisualBasic.Strings under Mono: Chr and Asc of a double-byte
' character code. The code was written for the Chinese ANSI code page (936), where Chr(-23646) is the
' full-width quote; Mono's runtime has a single-byte ANSI code page and throws or answers "?".
' Compiled into the parts that call them; every other code goes on to Microsoft.VisualBasic.Strings.
Friend Module AnsiStrings
    Private ReadOnly Ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(936)

    Public Function Chr(ByVal CharCode As Integer) As Char
        If CharCode >= 0 AndAlso CharCode <= 255 Then Return Strings.Chr(CharCode)
        Dim code = CharCode And &HFFFF
        Return Ansi.GetChars(New Byte() {CByte(code >> 8), CByte(code And &HFF)})(0)
    End Function

    Public Function Asc(ByVal s As String) As Integer
        If AscW(s) < 128 Then Return Strings.Asc(s)
        Dim b = Ansi.GetBytes(s.Substring(0, 1))
        If b.Length = 1 Then Return b(0)
        Return CShort((CInt(b(0)) << 8 Or b(1)) - If(b(0) >= 128, 65536, 0))
    End Function
End Module
