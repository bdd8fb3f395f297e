''' <summary>
''' A tool window over its owner ShowTab: shows the formula of the selected cell, and 应用 writes the
''' edited formula back into that cell (only when it is unlocked), as the formula bar does.
''' </summary>
Public Class 公式设置工具
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True}
    Friend WithEvents Button1 As New Button With {.Text = "读取所选单元格", .Dock = DockStyle.Bottom}
    Friend WithEvents Button2 As New Button With {.Text = "应用", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "公式设置工具"
        Me.ClientSize = New Size(360, 160)
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.Controls.AddRange(New Control() {TextBox1, Button1, Button2})
    End Sub

    Private ReadOnly Property G() As FlexCell.Grid
        Get
            Dim st As ShowTab = TryCast(Me.Owner, ShowTab)
            If st Is Nothing Then Return Nothing
            Return st.Grid1
        End Get
    End Property

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Me.Shown
        If G Is Nothing OrElse G.Selection.FirstRow < 1 OrElse G.Selection.FirstCol < 1 Then Exit Sub
        Dim c As FlexCell.Cell = G.Cell(G.Selection.FirstRow, G.Selection.FirstCol)
        TextBox1.Text = If(c.Tag <> "", c.Tag, c.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If G Is Nothing OrElse G.Selection.FirstRow < 1 OrElse G.Selection.FirstCol < 1 Then Exit Sub
        Dim c As FlexCell.Cell = G.Cell(G.Selection.FirstRow, G.Selection.FirstCol)
        If c.Locked Or G.Locked Then
            MsgBox("该单元格不可以修改", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim s As String = Trim(TextBox1.Text)
        If Mid(s, 1, 1) = "=" Then c.Tag = s Else c.Tag = ""
        c.Text = s
    End Sub
End Class
