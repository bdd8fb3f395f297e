Imports TextSet
''' <summary>
''' Form class whose only member is a Load event handler with an empty body.
''' </summary>
Public Class frm简单统一设置

    ''' <summary>
    ''' Runs before the form is first shown, but adds no behavior.
    ''' </summary>
    Private Sub frm简单统一设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
