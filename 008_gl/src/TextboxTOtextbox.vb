''' <summary>
''' Joins two text boxes: Enter in the first moves the focus to the second (login: user name to
''' password and back).
''' </summary>
Public Class TextboxTOtextbox
    Private WithEvents b_box1 As TextBox
    Private b_box2 As TextBox
    Public Sub setbox(ByVal box1 As TextBox, ByVal box2 As TextBox)
        b_box1 = box1
        b_box2 = box2
    End Sub
    Private Sub b_box1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles b_box1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) And b_box2 IsNot Nothing Then
            e.Handled = True
            b_box2.Focus()
        End If
    End Sub
End Class
