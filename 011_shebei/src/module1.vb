''' <summary>
''' Helpers that move values between WinForms list controls and strings. SetCombobox selects the
''' ComboBox item whose text matches a value. CListBox选择值 joins the checked CheckedListBox items
''' into a comma-separated string, and setCListBox选择值 checks the items named in such a string. All
''' of them share one gl.gl instance and use its ts routines to process text.
''' </summary>
Module Module1

    ''' <summary>
    ''' One shared instance, created with False, serves every helper in this module.
    ''' </summary>
    Private lei As New gl.gl(False)

    ''' <summary>
    ''' Tries exact text first; only if nothing matches are both sides passed through QuKongQian and
    ''' compared again. When neither pass finds a match, the current selection is left unchanged.
    ''' </summary>
    Public Sub SetCombobox(ByVal com As ComboBox, ByVal T As String)
        Dim i As Integer
        If com.Items.Count > 0 Then
            For i = 0 To com.Items.Count - 1

                If T = com.Items.Item(i).ToString Then
                    com.SelectedIndex = i
                    Exit Sub
                End If
            Next

            T = lei.ts.QuKongQian(T)

            ' Skips the second pass when the processed text is empty.
            If T <> "" Then
                For i = 0 To com.Items.Count - 1

                    If T = lei.ts.QuKongQian(com.Items.Item(i).ToString) Then
                        com.SelectedIndex = i
                        Exit Sub
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Example: items A, B, C with A and C checked gives "A,C"; with nothing checked it gives "".
    ''' </summary>
    Public Function CListBox选择值(ByVal CheckedListBox1 As CheckedListBox) As String
        Dim aa As String
        aa = ""
        If CheckedListBox1.Items.Count = 0 Then
            Return ""
        End If
        Dim bbb As Integer
        For bbb = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(bbb) = True Then
                If aa <> "" Then
                    aa = aa & "," & CheckedListBox1.Items(bbb).ToString
                Else
                    aa = CheckedListBox1.Items(bbb).ToString
                End If
            End If
        Next
        Return aa
    End Function
    ''' <summary>
    ''' Always returns ""; an empty list or an empty zhi returns early and leaves the checks as they
    ''' were.
    ''' </summary>
    Public Function setCListBox选择值(ByVal CheckedListBox1 As CheckedListBox, ByVal zhi As String) As String
        Dim aa As String
        aa = ""
        If CheckedListBox1.Items.Count = 0 Then
            aa = ""
            Return aa
        End If
        If zhi = "" Then
            aa = ""
            Return aa
        End If
        Dim bbb As Integer
        Dim i As Integer
        Dim iShu As Integer
        Dim vsAll() As String
        iShu = lei.ts.ZuShu(zhi)
        ' ZuShu gives the piece count and QuShu fetches each piece by a 1-based index, so element
        ' 0 stays unused.
        ReDim vsAll(iShu)
        For i = 1 To iShu
            vsAll(i) = lei.ts.QuShu(zhi, i)
        Next
        For bbb = 0 To CheckedListBox1.Items.Count - 1
            ' Each item is unchecked first, so afterwards only the items named in zhi are checked,
            ' matched case-insensitively.
            CheckedListBox1.SetItemChecked(bbb, False)
            For i = 1 To iShu
                If CheckedListBox1.Items(bbb).ToString.ToLower = vsAll(i).ToString.ToLower Then
                    CheckedListBox1.SetItemChecked(bbb, True)
                End If
            Next
        Next
        Return aa
    End Function
End Module
