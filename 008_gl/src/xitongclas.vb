''' <summary>
''' System helpers. GuiZeBiaoTocob规则表 lists the storage rules (the tabName values of datatab, each
''' once) in a combo box and selects xuan选择 when it is given.
''' </summary>
Public Class xitongclas
    Dim gllei As New gl(False)
    Public Sub GuiZeBiaoTocob规则表(ByVal cob As ComboBox, ByVal xuan选择 As String)
        cob.Items.Clear()
        Dim tab As DataTable = gllei.GetDataTable("select * from datatab")
        tab = gllei.HB分组合并(tab, "tabName", "", True)
        For i As Integer = 0 To tab.Rows.Count - 1
            cob.Items.Add(tab.Rows(i).Item("tabname").ToString)
        Next
        If xuan选择 <> "" Then cob.Text = xuan选择
    End Sub
End Class
