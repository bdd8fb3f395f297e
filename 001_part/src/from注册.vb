''' <summary>
''' About and registration: shows this machine's code, stores an entered registration code in the
''' edit row zhuce注册 reads, and runs zhuce注册. It makes no code: an unregistered install stays free.
''' </summary>
Public Class from注册
    Const ZhuCeName As String = "20141109214432705547"
    Dim gllei As New gl.gl(False)

    Private Sub from注册_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TextBox1.Text = zhuce注册代码.getJQ机器码()
        Catch ex As Exception
            TextBox1.Text = ""
            Label3.Text = "无法读取本机的机器码。"
        End Try
        TextBox2.Text = gllei.R("系统设置", ZhuCeName, "zhi3")
        ShowBanBen()
    End Sub

    Private Sub ShowBanBen()
        gllei.GetG_SheZhi得到设置()
        If gllei.gShezhi公设置.G_bb版本ForGongGong = 0 Then
            Label3.Text = Trim(Label3.Text & " 当前为免费版（未注册或已过有效期）。")
        Else
            Label3.Text = "已注册。"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox2.Text) = "" Then
            MsgBox("请输入注册码。", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        gllei.W("系统设置", ZhuCeName, "zhi1", TextBox1.Text)
        gllei.W("系统设置", ZhuCeName, "zhi3", Trim(TextBox2.Text))
        zhuce注册代码.zhuce注册()
        Label3.Text = ""
        ShowBanBen()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
