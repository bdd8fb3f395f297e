''' <summary>
''' Code rules per element of the current account set (ztedit lei='编码规则', zhi1 such as
''' "2,2,2"), read by bumenlei, zhuTilei核算主体类 and Frm客商. Each rule is checked with TextSet's
''' rule check before it is saved.
''' </summary>
Public Class Form编号规则定议
    Dim gllei As New gl.gl(True)
    Public Const XiangMu项目 As String = "核算主体,部门,客商"

    Private Sub Form编号规则定议_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim xm As Integer = gllei.ts.ZuShu(XiangMu项目)
        Grid1.Cols = 3
        Grid1.Rows = xm + 1
        Grid1.Cell(0, 1).Text = "项目"
        Grid1.Cell(0, 2).Text = "编码规则"
        Grid1.Column(0).Width = 10
        Grid1.Column(1).Width = 120
        Grid1.Column(1).Locked = True
        Grid1.ExtendLastCol = True
        For i As Integer = 1 To xm
            Grid1.Cell(i, 1).Text = gllei.ts.QuShu(XiangMu项目, i)
            Grid1.Cell(i, 2).Text = gllei.R(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", Grid1.Cell(i, 1).Text, "zhi1")
        Next
    End Sub

    ''' <summary>
    ''' Checks and saves one rule; returns "" on success or the check's message.
    ''' </summary>
    Public Function Save规则(ByVal xm项目 As String, ByVal guize规则 As String) As String
        Dim s As String = gllei.ts.jiance编号分组设置全法检测(guize规则, 20)
        If s <> "" Then Return xm项目 & "：" & s
        gllei.W(gllei.gShezhi公设置.G_zhangTao, "", "编码规则", xm项目, "zhi1", guize规则)
        Return ""
    End Function

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim s As String
        For i As Integer = 1 To Grid1.Rows - 1
            ' An empty rule is left unset.
            If Trim(Grid1.Cell(i, 2).Text) <> "" Then
                s = Save规则(Grid1.Cell(i, 1).Text, Trim(Grid1.Cell(i, 2).Text))
                If s <> "" Then MsgBox(s, MsgBoxStyle.Exclamation, "提示") : Exit Sub
            End If
        Next
        MsgBox("保存成功", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.Close()
    End Sub
End Class
