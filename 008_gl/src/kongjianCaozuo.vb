''' <summary>
''' Provides helpers for Windows Forms ComboBoxes that keep the control's Tag as a comma-separated
''' list parallel to its items, so the Nth item matches the Nth Tag entry. comAndTab绑定 builds the
''' items and the Tag from a DataTable. GetCombobox选择的bid reads the entry for the selected item, and
''' comDelText removes an item together with its entry; both depend on the Tag laid down by
''' comAndTab绑定. SetCombobox and comDelText look for an item by exact text first, then by text
''' passed through bt.QuKongQian.
''' </summary>
Public Class kongjianCaozuo
    ''' <summary>
    ''' Single TextSet instance used by every method here for text matching and for access to the
    ''' Tag list.
    ''' </summary>
    Dim bt As New TextSet.TextSet
    ''' <summary>
    ''' 设置combobox显示的文本
    ''' </summary>
    ''' <param name="com">操作的combobox</param>
    ''' <param name="T">要显示的文本</param>
    ''' <remarks></remarks>
    Public Sub SetCombobox(com As ComboBox, T As String)
        ' An empty list leaves the selection unchanged, and so does text that matches no item in
        ' either pass.
        If com.Items.Count > 0 Then
            For i As Integer = 0 To com.Items.Count - 1 Step 1
                ' The first pass compares exact text, so when items are duplicated the lowest
                ' index wins.
                If T = com.Items.Item(i).ToString Then
                    com.SelectedIndex = i
                    Exit Sub
                End If
            Next
            T = bt.QuKongQian(T)
            ' Stop when the input reduces to empty, so it cannot select an item whose text also
            ' reduces to empty.
            If T = "" Then Exit Sub

            For i As Integer = 0 To com.Items.Count - 1 Step 1
                ' The second pass applies bt.QuKongQian to both sides before comparing.
                If T = bt.QuKongQian(com.Items.Item(i).ToString) Then
                    com.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Public Function GetCombobox选择的bid(com As ComboBox) As String
        GetCombobox选择的bid = ""
        If com.Items.Count > 0 Then
            Dim text As String = CStr(com.SelectedItem)
            ' Scans for the position equal to SelectedIndex; with no selection (-1) nothing
            ' matches and the result stays empty. Example: SelectedIndex 2 reads Tag entry 3
            ' through bt.QuShu.
            For i As Integer = 0 To com.Items.Count - 1 Step 1
                If i = com.SelectedIndex Then
                    GetCombobox选择的bid = bt.QuShu(CStr(com.Tag), i + 1)
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' 为combo绑定数据表
    ''' </summary>
    ''' <param name="com">combobox</param>
    ''' <param name="tab">数据表</param>
    ''' <param name="TextlieName">显示的文本</param>
    ''' <param name="tagLie">tag保存的文本 用法：  绑定数据表.lianshu_table(com12, rta.ShowSelectTable(c0, device_group, _
    '''                                      " device_group_id in ( select device_group_id from device_group_user_group " &
    '''                                      " where  user_group_id in (select user_group_id From jh_user_group_user where  user_id = " & uid & ")) order by device_group_id desc "), "group_name", "device_group_id")</param>
    ''' 如果选择的text与 tag第一个对应  可以用   Dim bid As String= Gettext.QuShu(coms.Tag,coms.SelectIndex+1)来获取bid
    Public Sub comAndTab绑定(com As System.Windows.Forms.ComboBox, tab As DataTable, TextlieName As String, Optional tagLie As String = "")
        ' Items and Tag are rebuilt from scratch on every call, so entries from an earlier binding
        ' never linger.
        com.Items.Clear()
        Dim tagText As String = ""
        If tab.Rows.Count > 0 Then
            ' Runs from 1 to Rows.Count and reads row i - 1, so item order follows row order.
            For i As Integer = 1 To tab.Rows.Count Step 1
                com.Items.Add(tab.Rows(i - 1)(TextlieName).ToString)
                If tagLie <> "" Then
                    ' Tag values are joined with commas; rows with ids 5 and 7 give "5,7".
                    If tagText = "" Then
                        tagText = tab.Rows(i - 1)(tagLie).ToString
                    Else
                        tagText = tagText & "," & tab.Rows(i - 1)(tagLie).ToString
                    End If


                End If

            Next
        End If
        ' Assigned even when there is no tagLie or no rows, which leaves Tag as an empty string.
        com.Tag = tagText
    End Sub


    ''' <summary>
    ''' 删除一个数组
    ''' </summary>
    ''' <param name="com">combobox</param>
    ''' <param name="T">要删除的文本</param>
    ''' <remarks></remarks>
    Public Sub comDelText(com As ComboBox, T As String)
        If com.Items.Count > 0 Then
            ' Uses the same two-pass matching as SetCombobox; only the first matching item is
            ' removed.
            For i As Integer = 0 To com.Items.Count - 1 Step 1
                If T = com.Items.Item(i).ToString Then
                    com.SelectedIndex = i
                    com.Items.RemoveAt(i)
                    ' Drops Tag entry i + 1 so the remaining items stay aligned with their Tag
                    ' entries; for i = 0 the first entry goes.
                    com.Tag = bt.Del删除指位的文本(CStr(com.Tag), i + 1)
                    Exit Sub
                End If
            Next
            T = bt.QuKongQian(T)
            ' As in SetCombobox, an input that reduces to empty removes nothing.
            If T = "" Then Exit Sub

            For i As Integer = 0 To com.Items.Count - 1 Step 1
                If T = bt.QuKongQian(com.Items.Item(i).ToString) Then
                    com.SelectedIndex = i
                    com.Items.RemoveAt(i)
                    com.Tag = bt.Del删除指位的文本(CStr(com.Tag), i + 1)

                    Exit Sub
                End If
            Next
        End If
    End Sub

End Class
