''' <summary>Lists the tables a cell's formula takes data from (filled by ShowTab.Show引用的表).</summary>
Public Class frmyin引用表
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "引用的表"
        Me.ClientSize = New Size(600, 300)
        Me.Controls.Add(Grid1)
    End Sub
End Class
