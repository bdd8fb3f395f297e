''' <summary>Shows a help text or a log, read-only.</summary>
Public Class frm帮助显示
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "帮助"
        Me.ClientSize = New Size(520, 360)
        Me.Controls.Add(TextBox1)
    End Sub
End Class
