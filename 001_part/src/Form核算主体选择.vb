''' <summary>
''' Shows gzt's tree and, on OK, hands the selected node back through public fields that a caller
''' reads after the form closes; Cancel, or closing without OK, leaves them unset.
''' </summary>
Public Class Form核算主体选择
    Dim gllei As New gl.gl(False)
    Dim gzt As New JiBenXinXi.zhuTilei核算主体类
    Public G_zt As String
    Public G_ztName As String
    Public G_ztallName As String

    Private Sub Form核算主体选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gzt.ShowTree(TreeView1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            G_zt = TreeView1.SelectedNode.Tag
            G_ztName = TreeView1.SelectedNode.Text
            G_ztallName = gzt.GetAllName(G_zt)
            ' Falls back to the node's displayed text when GetAllName yields an empty string, so
            ' G_ztallName is still filled when no full name is found.
            If G_ztallName = "" Then
                G_ztallName = G_ztName
            End If

            Me.Close()

        Else
            MsgBox("没有进行有效选择！", MsgBoxStyle.Information, "提示")
        End If
    End Sub
End Class
