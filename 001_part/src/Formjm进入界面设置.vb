''' <summary>
''' Lets the user choose which screen opens at login: the main screen, my reports or query. Load
''' checks the radio button matching the value held in gllei's settings. OK stores the choice as a
''' per-user personalization item for the current user, copies it into the same in-memory setting,
''' calls gllei.SetG_Shezhi赋值设置 and closes.
''' </summary>
Public Class Formjm进入界面设置
    Dim gllei As New gl.gl(True)
    Dim bYongHu As New JiBenXinXi.YongHu("")
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RadioButton1.Checked = True Then
            bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "打开时的界面", "", "主界面", "", 0, "", "")
            gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "主界面"
        ElseIf RadioButton2.Checked = True Then
            bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "打开时的界面", "", "我的报表", "", 0, "", "")
            gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "我的报表"
        ElseIf RadioButton3.Checked = True Then
            bYongHu.Addandedit用户个性化(gllei.gShezhi公设置.G_yonghu, "打开时的界面", "", "查询", "", 0, "", "")
            gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "查询"
        End If
        ' Reached even when no button is checked, in which case nothing was stored.
        gllei.SetG_Shezhi赋值设置()

        Me.Close()
    End Sub

    Private Sub Formjm进入界面设置_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A blank value counts as the main screen; any value not matched here leaves no button
        ' checked.
        If gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "" Then
            Me.RadioButton1.Checked = True
        ElseIf gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "主界面" Then
            Me.RadioButton1.Checked = True
        ElseIf gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "我的报表" Then
            Me.RadioButton2.Checked = True
        ElseIf gllei.gShezhi公设置.g_GeXing用户个性化.g_dengLuJieMian打开时的界面 = "查询" Then
            Me.RadioButton3.Checked = True
        End If
    End Sub


End Class
