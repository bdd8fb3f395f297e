''' <summary>Picks one of the templates shared to the user; Gyes = "bid,编号 名称" (empty when cancelled).</summary>
Public Class Formset选择我的报表的模板表
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid and button are created and placed in code; New adds them to the form.
    ''' </summary>
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents Button1 As New Button With {.Text = "确定", .Dock = DockStyle.Bottom}
    Public Gyes As String = ""
    Private gllei As New gl.gl(True)

    Public Sub New()
        Me.Text = "选择模板表"
        Me.ClientSize = New Size(420, 360)
        Me.Controls.Add(Grid1)
        Me.Controls.Add(Button1)
    End Sub

    Private Sub Formset选择我的报表的模板表_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bgset As New SetGrid.SetGrid
        bgset.setGeShi("编号,模板名称,共享源", "", Grid1, True)
        Dim bt As DataTable = New MoBanAndZiBiao().Get我的报表共享给我的表(gllei.gShezhi公设置.G_yonghu)
        If bt IsNot Nothing Then
            ' Row 0 is the header, so the grid needs one more row than the table.
            Grid1.Rows = bt.Rows.Count + 1
            bgset.DataToGridcol(bt, "编号,模板名称,共享源", "bianhao,name,系统名称", Grid1, 0, 1, "bid", "0", False)
        End If
        ' The hidden column 0 still carries each row's bid in its Tag, which the click handler
        ' reads.
        Grid1.Column(0).Visible = False
        Grid1.Locked = True
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
    End Sub

    ''' <summary>
    ''' Double-clicking the grid does the same as pressing the button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Grid1.DoubleClick
        Dim r As Integer = Grid1.Selection.FirstRow
        ' A selection at the header row leaves Gyes empty and the form open.
        If r < 1 Then Exit Sub
        ' For example, Tag 7, code 0102 and name Sales give "7,0102 Sales".
        Gyes = Grid1.Cell(r, 0).Tag & "," & Grid1.Cell(r, 1).Text & " " & Grid1.Cell(r, 2).Text
        Me.Close()
    End Sub
End Class
