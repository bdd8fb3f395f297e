''' <summary>
''' One value per storage key of a template. gTiaoJian is the template's tiaoJianxiangmu ("年,月,项目&amp;内容");
''' LoadShow lists its item names in column 1, the user types the values in column 2. On 确定,
''' GSelectYes is True and gYes holds the filled items as "项&amp;值" groups, comma-separated.
''' </summary>
Public Class frm默认项目选择
    Inherits System.Windows.Forms.Form
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents Button1 As New Button With {.Text = "确定", .Dock = DockStyle.Bottom}
    Public gTiaoJian As String = ""
    Public gYes As String = ""
    Public GSelectYes As Boolean = False
    Private gllei As New gl.gl(True)
    Private bShow As Boolean = False

    Public Sub New()
        Me.Text = "项目选择"
        Me.ClientSize = New Size(360, 300)
        Me.Controls.Add(Grid1)
        Me.Controls.Add(Button1)
    End Sub

    Public Sub LoadShow()
        bShow = True
        Dim fd As New TextSet.ZhiFu任意字符分段("&")
        Dim names As String = ""
        For i As Integer = 1 To gllei.ts.ZuShu(gTiaoJian)
            names = gllei.ts.AddTextTo串中无就增加(names, Trim(fd.QuShu(gllei.ts.QuShu(gTiaoJian, i), 1)))
        Next
        Grid1.Cols = 3
        Grid1.Rows = gllei.ts.ZuShu(names) + 1
        Grid1.Cell(0, 1).Text = "项目"
        Grid1.Cell(0, 2).Text = "值"
        For i As Integer = 1 To Grid1.Rows - 1
            Grid1.Cell(i, 1).Text = gllei.ts.QuShu(names, i)
            Grid1.Cell(i, 1).Locked = True
        Next
    End Sub

    Private Sub frm默认项目选择_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not bShow Then LoadShow()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        gYes = ""
        For i As Integer = 1 To Grid1.Rows - 1
            If Trim(Grid1.Cell(i, 2).Text) <> "" Then
                gYes = gllei.ts.AddTextTo串中无就增加(gYes, Grid1.Cell(i, 1).Text & "&" & Trim(Grid1.Cell(i, 2).Text))
            End If
        Next
        GSelectYes = True
        Me.Close()
    End Sub
End Class
