''' <summary>
''' The notices KongZhi shows in its tabs 账套通知 and 主体通知: ztedit rows of the current account
''' set with lei '通知' and name '账套级' or the current entity; zhi6 holds the text and zhi4 the
''' font and colours in the XMLfast类似 form that START's setfont字体设置 reads.
''' </summary>
Public Class Frm通知1
    Dim gllei As New gl.gl(True)
    ''' <summary>
    ''' The ztedit lei value under which both notices are stored.
    ''' </summary>
    Public Const Lei通知 As String = "通知"
    ''' <summary>
    ''' The name of the account-set-level notice; the entity-level notice uses the entity code as
    ''' its name.
    ''' </summary>
    Public Const ZhangTaoJi As String = "账套级"

    Private Sub Frm通知1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load通知(ZhangTaoJi, TextBox1)
        Load通知(gllei.gShezhi公设置.G_ZhuTi, TextBox2)
        TabPage2.Text = "主体通知 - " & gllei.gShezhi公设置.G_ZhuTiName
    End Sub

    ''' <summary>
    ''' Selects the box on the visible tab; the font and background buttons act only on that box.
    ''' </summary>
    Private Function DangQian() As TextBox
        If TabControl1.SelectedIndex = 0 Then Return TextBox1 Else Return TextBox2
    End Function

    ''' <summary>
    ''' zhi6 holds the text and zhi4 the formatting. Save通知 writes the same five keys with the same
    ''' separators, so these two methods must change together.
    ''' </summary>
    Public Sub Load通知(ByVal name As String, ByVal T As TextBox)
        T.Text = gllei.R(gllei.gShezhi公设置.G_zhangTao, "", Lei通知, name, "zhi6")
        Dim aj As New TextSet.XMLfast类似(gllei.R(gllei.gShezhi公设置.G_zhangTao, "", Lei通知, name, "zhi4"), "|<|>|#|;", "|#>>")
        ' An empty GText means no formatting is stored, so the box keeps its designer font and
        ' colours.
        If aj.GText <> "" Then
            ' Colours are stored as the ARGB integer from ToArgb; for example, opaque red is saved
            ' as "-65536", which FromArgb turns back into red.
            T.ForeColor = Color.FromArgb(Int(aj.SetOrGet属性("字体设置", "颜色", True)))
            ' The style is the integer of the FontStyle flags; for example, Bold (1) plus Italic
            ' (2) is stored as "3".
            T.Font = New Font(New FontFamily(aj.SetOrGet属性("字体设置", "字体", True)), CSng(aj.SetOrGet属性("字体设置", "字号", True)), CType(CInt(aj.SetOrGet属性("字体设置", "字形", True)), FontStyle), GraphicsUnit.Point)
            T.BackColor = Color.FromArgb(Int(aj.SetOrGet属性("颜色设置", "背景", True)))
        End If
    End Sub

    ''' <summary>
    ''' Writes the box's text (zhi6) and its font and colours (zhi4) for name.
    ''' </summary>
    Public Sub Save通知(ByVal name As String, ByVal T As TextBox)
        Dim aj As New TextSet.XMLfast类似("", "|<|>|#|;", "|#>>")
        aj.SetOrGet属性("字体设置", "颜色", True) = T.ForeColor.ToArgb.ToString
        aj.SetOrGet属性("字体设置", "字体", True) = T.Font.FontFamily.Name
        aj.SetOrGet属性("字体设置", "字号", True) = T.Font.Size.ToString
        aj.SetOrGet属性("字体设置", "字形", True) = CInt(T.Font.Style).ToString
        aj.SetOrGet属性("颜色设置", "背景", True) = T.BackColor.ToArgb.ToString
        gllei.W(gllei.gShezhi公设置.G_zhangTao, "", Lei通知, name, "zhi6", T.Text)
        gllei.W(gllei.gShezhi公设置.G_zhangTao, "", Lei通知, name, "zhi4", aj.GText)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Save通知(ZhangTaoJi, TextBox1)
        ' The entity notice is saved only when an entity is selected, because its ztedit name is
        ' the entity code.
        If gllei.gShezhi公设置.G_ZhuTi <> "" Then Save通知(gllei.gShezhi公设置.G_ZhuTi, TextBox2)
        MsgBox("保存成功", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim fd As New FontDialog
        fd.ShowColor = True
        ' The dialog opens with the current box's font and colour, so pressing Cancel changes
        ' nothing.
        fd.Font = DangQian.Font
        fd.Color = DangQian.ForeColor
        If fd.ShowDialog = DialogResult.OK Then
            DangQian.Font = fd.Font
            DangQian.ForeColor = fd.Color
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim cd As New ColorDialog
        cd.Color = DangQian.BackColor
        If cd.ShowDialog = DialogResult.OK Then DangQian.BackColor = cd.Color
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Me.Close()
    End Sub
End Class
