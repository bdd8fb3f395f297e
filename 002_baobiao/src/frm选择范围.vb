''' <summary>
''' Picks cell ranges on a template shown in Grid1. gYiXuan holds the ranges set already (coloured);
''' gYes returns the chosen ranges as "A1:B3", comma-separated, or "" when cancelled.
''' </summary>
Public Class frm选择范围
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As New Label With {.Dock = DockStyle.Top, .Height = 22}
    Friend WithEvents Grid1 As New FlexCell.Grid With {.Dock = DockStyle.Fill}
    Friend WithEvents Button1 As New Button With {.Text = "加入选择的范围", .Dock = DockStyle.Bottom}
    Public gYiXuan As String = ""
    Public gYes As String = ""
    Private bb As New yonghubaobiao("", "", "", False)

    Public Sub New()
        Me.Text = "选择范围"
        Me.ClientSize = New Size(640, 440)
        Me.Controls.Add(Grid1)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Button1)
    End Sub

    Private Sub frm选择范围_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If gYiXuan <> "" Then bb.Set区域背景颜色(Grid1, gYiXuan, Color.LightGreen)
    End Sub

    ''' <summary>The grid's selection in A1 form: "B2" for one cell, "A1:C4" for a block.</summary>
    Public Function FanWei范围() As String
        Dim s As FlexCell.Range = Grid1.Selection
        If s.FirstRow < 1 Or s.FirstCol < 1 Then Return ""
        Dim a As String = bb.ExcelMode(s.FirstCol) & s.FirstRow
        If s.LastRow = s.FirstRow And s.LastCol = s.FirstCol Then Return a
        Return a & ":" & bb.ExcelMode(s.LastCol) & s.LastRow
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As String = FanWei范围()
        If f = "" Then
            MsgBox("请在表中选择范围", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If gYes = "" Then gYes = f Else gYes &= "," & f
        Label1.Text &= " " & f
        bb.Set区域背景颜色(Grid1, f, Color.LightGreen)
    End Sub
End Class
