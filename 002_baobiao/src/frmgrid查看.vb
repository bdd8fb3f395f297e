''' <summary>Shows a table in a grid (formula table, link table, unfinished tables).</summary>
Public Class frmgrid查看
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.ClientSize = New Size(600, 400)
        Me.Controls.Add(Grid1)
    End Sub
End Class
