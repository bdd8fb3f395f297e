''' <summary>Edits a cell comment; gyes tells that 确定 was pressed.</summary>
Public Class frm批注
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(8, 8), .Size = New Size(304, 150)}
    Friend WithEvents Button1 As New Button With {.Text = "确定", .Location = New Point(156, 166)}
    Friend WithEvents Button2 As New Button With {.Text = "取消", .Location = New Point(237, 166)}
    ''' <summary>
    ''' This stays False unless 确定 is pressed, so the caller should use TextBox1 only when it is
    ''' True.
    ''' </summary>
    Public gyes As Boolean = False

    Public Sub New()
        Me.Text = "批注"
        Me.ClientSize = New Size(320, 198)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Controls.AddRange(New Control() {TextBox1, Button1, Button2})
        ' Escape runs Button2_Click, which closes the form without setting gyes.
        Me.CancelButton = Button2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        gyes = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
