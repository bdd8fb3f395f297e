''' <summary>The filling notes of a template (BaoBiaoName.Shuoming of the bid in Tag); 保存 writes them.</summary>
Public Class MoBan模板说明
    Inherits System.Windows.Forms.Form
    Friend WithEvents ToolStrip1 As New ToolStrip
    Friend WithEvents ToolStripButton1 As New ToolStripButton With {.Text = "保存"}
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    ''' <summary>
    ''' TextBox1 is added before the tool strip so the fill-docked box takes only the space the
    ''' strip leaves.
    ''' </summary>
    Public Sub New()
        Me.ClientSize = New Size(520, 360)
        ToolStrip1.Items.Add(ToolStripButton1)
        Me.Controls.Add(TextBox1)
        Me.Controls.Add(ToolStrip1)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Tag must hold the template bid, which goes in as @p0, and the notes go in as @p1; zero
        ' rows changed means no row has that bid.
        If SqlExec("update BaoBiaoName set Shuoming=@p1 where bid=@p0", Me.Tag.ToString, TextBox1.Text) > 0 Then
            MsgBox("保存成功", MsgBoxStyle.Information, "提示")
        Else
            MsgBox("模板已不存在", MsgBoxStyle.Information, "提示")
        End If
    End Sub
End Class
