''' <summary>
''' Shows the template grid so a linked cell can be picked. After 确定, G_y is True and G_R/G_C
''' hold the selected row and column; 取消 leaves G_y False. The caller loads the grid (OpenFile).
''' </summary>
Public Class guanlienfrm关联选择
    Public G_y As Boolean
    Public G_R As Integer
    Public G_C As Integer

    Private Sub guanlienfrm关联选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        G_y = False
        Grid1.Locked = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        G_R = Grid1.Selection.FirstRow
        G_C = Grid1.Selection.FirstCol
        G_y = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        G_y = False
        Me.Close()
    End Sub
End Class
