''' <summary>
''' Splits a string on a separator fixed at construction: ZuShu counts the pieces, and QuShu scans
''' for separators to return the piece at a 1-based position, taking the remaining tail for the last
''' piece.
''' </summary>
Public Class ZhiFu任意字符分段
	Public gfkf As String
	Dim BJchang As Integer
	Public Sub New(ByVal f分开标记 As String)
		Me.gfkf = f分开标记
		BJchang = Len(gfkf)
	End Sub

	Public Function QuShu(ByVal str As String, ByVal Wei As Integer) As String
		Dim Changdu As Integer, BJEnd As Integer, Dtrr As Integer, i As Integer, start1 As Integer
		Dim Shuchu As String = ""
		Dim Zongshu As Integer
		Zongshu = ZuShu(str)

		' Positions past the piece count give an empty string.
		If Wei <= Zongshu Then
			Changdu = Len(str)

			If Changdu > 0 Then
				Dtrr += 1
				start1 = 1

				For i = 1 To Changdu
					If Mid(str, i, BJchang) = gfkf Then
						BJEnd = i - 1
						If Dtrr = Wei Then
							Shuchu = Mid(str, start1, BJEnd - start1 + 1)
							Exit For
						Else
							Dtrr += 1
							start1 = i + BJchang
							If BJchang > 1 Then
								' Together with Next's increment, this moves i to the first
								' character after the separator.
								i += BJchang - 1
							End If
						End If
					End If
				Next i
				If Wei = ZuShu(str) Then
					Shuchu = Mid(str, start1, Len(str) - start1 + 1)
				End If
			End If
		End If
		Return Shuchu
	End Function

	Public Function ZuShu(ByVal str As String) As Integer
		Dim Ssz() As String
		Dim zujgs As Integer = 0
		zujgs = 0
		If str <> "" Then
			zujgs = 1
			Ssz = Split(str, gfkf)
			' UBound equals the number of separators, so "a,b,c" split on "," gives 2, for a total
			' of 3.
			zujgs += UBound(Ssz)
		End If
		Return zujgs
	End Function
End Class
