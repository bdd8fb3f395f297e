''' <summary>Name and note of a 我的报表 folder; G_yes tells that 确定 was pressed.</summary>
Public Class frmshuru新文件夹名
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(70, 12), .Width = 220}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(70, 42), .Width = 220}
    Friend WithEvents Button1 As New Button With {.Text = "确定", .Location = New Point(134, 76)}
    Friend WithEvents Button2 As New Button With {.Text = "取消", .Location = New Point(215, 76)}
    ''' <summary>
    ''' The caller reads this after the form closes. It turns True only when 确定 passes the name
    ''' check, so cancelling, pressing Escape or closing the window leaves it False.
    ''' </summary>
    Public G_yes As Boolean = False

    Public Sub New()
        Me.Text = "文件夹"
        Me.ClientSize = New Size(305, 110)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Controls.AddRange(New Control() {New Label With {.Text = "名称:", .Location = New Point(12, 15), .AutoSize = True}, New Label With {.Text = "说明:", .Location = New Point(12, 45), .AutoSize = True}, TextBox1, TextBox2, Button1, Button2})
        ' Enter runs Button1_Click, so the name check applies to Enter as well as to the button.
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A name of only spaces counts as empty; the form stays open and G_yes stays False. The
        ' note in TextBox2 may be left empty.
        If Trim(TextBox1.Text) = "" Then
            MsgBox("请输入文件夹名称", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        G_yes = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        G_yes = False
        Me.Close()
    End Sub
End Class
