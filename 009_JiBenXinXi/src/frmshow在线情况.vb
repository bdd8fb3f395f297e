''' <summary>
''' Online users or session history; the caller fills Grid1 before ShowDialog.
''' </summary>
Public Class frmshow在线情况
    Private Sub frmshow在线情况_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid1.Locked = True
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    End Sub
End Class
