''' <summary>
''' Picks one item from a comma-separated list such as "年,月,日,季". byes holds the chosen item,
''' or "" when the dialog is cancelled.
''' </summary>
Public Class kx可选项选择
    ''' <summary>
    ''' Set by 确定, reset by 取消; closing the window any other way leaves the initial "".
    ''' </summary>
    Public byes As String = ""
    Dim bxItems As String

    Public Sub New(ByVal 可选项 As String)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        bxItems = 可选项
    End Sub

    Private Sub kx可选项选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fd As New TextSet.ZhiFu任意字符分段(",")
        ListBox1.Items.Clear()
        ' Pieces are numbered from 1 to ZuShu and any empty piece is skipped; "年,月,日,季" gives four
        ' items.
        For i As Integer = 1 To fd.ZuShu(bxItems)
            If fd.QuShu(bxItems, i) <> "" Then ListBox1.Items.Add(fd.QuShu(bxItems, i))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedItem Is Nothing Then
            MsgBox("请选择一项", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        byes = ListBox1.SelectedItem.ToString
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' A double-click acts only on a selected item and then behaves like 确定.
        If ListBox1.SelectedItem IsNot Nothing Then Button1_Click(sender, e)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        byes = ""
        Me.Close()
    End Sub
End Class
