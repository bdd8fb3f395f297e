''' <summary>
''' Declares the form class; no members or behavior are defined here.
''' </summary>
Public Class frm测试

End Class
