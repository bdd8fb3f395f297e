''' <summary>
''' Joins two text boxes: the up or down arrow key in the first moves the focus to the second (login:
''' user name and password; Enter stays with the form's AcceptButton).
''' </summary>
Public Class TextboxTOtextbox
    Private WithEvents b_box1 As TextBox
    Private b_box2 As TextBox
    Public Sub setbox(ByVal box1 As TextBox, ByVal box2 As TextBox)
        b_box1 = box1
        b_box2 = box2
    End Sub
    Private Sub b_box1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles b_box1.KeyDown
        If (e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up) And b_box2 IsNot Nothing Then
            e.Handled = True
            b_box2.Focus()
        End If
    End Sub
End Class
