''' <summary>
''' Empty Friend class with no members.
''' </summary>
Friend Class csFrm测试
End Class
