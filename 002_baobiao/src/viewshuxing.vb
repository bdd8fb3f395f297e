''' <summary>
''' Text viewer window: every resize stretches TextBox1 to fill the client area.
''' </summary>
Public Class viewshuxing

    Private Sub viewshuxing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub viewshuxing_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        TextBox1.Size = Me.ClientSize
    End Sub

End Class
