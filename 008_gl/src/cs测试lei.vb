''' <summary>
''' Shows the current value of G_XS显示 in a message box when ShowMessage is called.
''' </summary>
Public Class cs测试lei


    Sub ShowMessage()
        MsgBox(G_XS显示)
    End Sub

End Class
