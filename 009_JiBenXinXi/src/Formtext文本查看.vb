''' <summary>
''' Shows a text read-only; the caller fills TextBox1 before ShowDialog.
''' </summary>
Public Class Formtext文本查看
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
