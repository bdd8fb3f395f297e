''' <summary>
''' Changes the logged-in user's password through YongHu: admin's in edit 用户账户/admin zhi1, another
''' user's in the pass column, both encoded with key 2010.
''' </summary>
Public Class frm修改密码
    Dim gllei As New gl.gl(False)

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        gllei.GetG_SheZhi得到设置()
        Dim yhlei As New JiBenXinXi.YongHu(gllei.gShezhi公设置.G_zhangTao)
        Dim rstr As String = yhlei.YangZheng验证ForBid(gllei.gShezhi公设置.G_yonghu, TextBox1.Text)
        If rstr = "" Then
            If TextBox2.Text = "" Then
                rstr = "密码不可以为空"
            ElseIf TextBox2.Text <> TextBox3.Text Then
                rstr = "两次输入的新密码不一致！"
            Else
                rstr = yhlei.passedit改密码(gllei.gShezhi公设置.G_yonghu, TextBox2.Text, gllei.gShezhi公设置.G_zhangTao)
            End If
        End If
        If rstr = "" Then
            MsgBox("密码已修改。", MsgBoxStyle.Information, "提示")
            Me.Close()
        Else
            MsgBox(rstr, MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
