''' <summary>
''' Sets a template's valid range (BaoBiaoName.savefanwei: the cells whose data a sub-table saves
''' and shows), picked on the template itself; 保存 writes it, 清空 starts over.
''' </summary>
Public Class frm有效范围指定
    Inherits frm选择范围
    Friend WithEvents Button2 As New Button With {.Text = "保存", .Dock = DockStyle.Bottom}
    Friend WithEvents Button3 As New Button With {.Text = "清空", .Dock = DockStyle.Bottom}
    Private bBid As String

    Public Sub New(ByVal bid As String)
        MyBase.New()
        bBid = bid
        Me.Text = "有效范围指定"
        Me.Controls.Add(Button3)
        Me.Controls.Add(Button2)
        Dim mb As New MoBanAndZiBiao
        mb.lie行列名(Grid1)
        mb.Open只打开模板(bid, Grid1)
        Grid1.Locked = True
        Dim r As DataRow = mb.GetMoBanRow(bid)
        If r IsNot Nothing Then gYes = r("savefanwei").ToString
        gYiXuan = gYes
        Label1.Text = "有效范围：" & gYes
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SqlExec("update BaoBiaoName set savefanwei=@p1 where bid=@p0", bBid, gYes)
        MsgBox("有效范围已保存，重新打开表后生效", MsgBoxStyle.Information, "提示")
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        gYes = ""
        Label1.Text = "有效范围："
        Grid1.Range(1, 1, Grid1.Rows - 1, Grid1.Cols - 1).BackColor = Color.White
    End Sub
End Class
