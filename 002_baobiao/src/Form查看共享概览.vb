''' <summary>Which users each template of a report system (or a user's own templates) is shared with.</summary>
Public Class Form查看共享概览
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal xitong As String)
        Me.Text = "共享概览"
        Me.ClientSize = New Size(640, 400)
        Me.Controls.Add(Grid1)
        Dim bgset As New SetGrid.SetGrid
        bgset.setGeShi("编号,模板名称,共享给", "", Grid1, True)
        Dim t As DataTable = New MoBanAndZiBiao().Show共享概览(xitong)
        If t IsNot Nothing Then
            Grid1.Rows = t.Rows.Count + 1
            bgset.DataToGridcol(t, "编号,模板名称,共享给", "bianhao,name,用户名", Grid1, 0, 1, "", "0", False)
            bgset.AutoFit自动调整列宽(Grid1)
        End If
        Grid1.Locked = True
    End Sub
End Class
