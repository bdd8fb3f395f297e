''' <summary>
''' Find and replace in a grid. RadioButton1 = find only, RadioButton2 = replace; Button1 finds the
''' next cell, Button2 replaces in the found cell, Button4 replaces in every unlocked cell.
''' </summary>
Public Class Frmfind
    Inherits System.Windows.Forms.Form
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(70, 10), .Width = 200}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(70, 40), .Width = 200}
    Friend WithEvents RadioButton1 As New RadioButton With {.Text = "查找", .Location = New Point(12, 72), .Width = 70, .Checked = True}
    Friend WithEvents RadioButton2 As New RadioButton With {.Text = "替换", .Location = New Point(90, 72), .AutoSize = True}
    Friend WithEvents Button1 As New Button With {.Text = "查找下一个", .Location = New Point(280, 8), .Width = 90}
    Friend WithEvents Button2 As New Button With {.Text = "替换", .Location = New Point(280, 38), .Width = 90}
    Friend WithEvents Button4 As New Button With {.Text = "全部替换", .Location = New Point(280, 68), .Width = 90}
    Private bGrid As FlexCell.Grid
    Private bR As Integer = 1, bC As Integer = 0

    Public Sub New(ByVal g As FlexCell.Grid)
        bGrid = g
        Me.Text = "查找与替换"
        Me.ClientSize = New Size(380, 100)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Controls.AddRange(New Control() {New Label With {.Text = "查找:", .Location = New Point(12, 13), .AutoSize = True}, New Label With {.Text = "替换为:", .Location = New Point(12, 43), .AutoSize = True}, TextBox1, TextBox2, RadioButton1, RadioButton2, Button1, Button2, Button4})
        RadioButton1_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextBox2.Enabled = Not RadioButton1.Checked
    End Sub

    ''' <summary>Selects the next cell after the last found one whose text holds s; False when none.</summary>
    Public Function Find查找下一个(ByVal s As String) As Boolean
        If s = "" Then Return False
        For k As Integer = 1 To (bGrid.Rows - 1) * (bGrid.Cols - 1)
            bC += 1
            If bC > bGrid.Cols - 1 Then bC = 1 : bR += 1
            If bR > bGrid.Rows - 1 Then bR = 1
            If InStr(bGrid.Cell(bR, bC).Text, s) > 0 Then
                bGrid.Range(bR, bC, bR, bC).SelectCells()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Replaces s by t in every unlocked cell; returns the number of cells changed.</summary>
    Public Function Replace全部替换(ByVal s As String, ByVal t As String) As Integer
        If s = "" Then Return 0
        Dim n As Integer = 0
        For r As Integer = 1 To bGrid.Rows - 1
            For c As Integer = 1 To bGrid.Cols - 1
                If Not bGrid.Cell(r, c).Locked AndAlso InStr(bGrid.Cell(r, c).Text, s) > 0 Then
                    SetCell(r, c, Replace(bGrid.Cell(r, c).Text, s, t))
                    n += 1
                End If
            Next
        Next
        Return n
    End Function

    ' ShowTab's CellChange takes a cell's new value from its edit bar (TextBox1), so it is set first.
    Private Sub SetCell(ByVal r As Integer, ByVal c As Integer, ByVal t As String)
        If Owner IsNot Nothing Then
            For Each bar As Control In Owner.Controls.Find("TextBox1", True)
                bar.Text = t
            Next
        End If
        bGrid.Cell(r, c).Text = t
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not Find查找下一个(TextBox1.Text) Then MsgBox("没有找到 """ & TextBox1.Text & """", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If bC > 0 AndAlso InStr(bGrid.Cell(bR, bC).Text, TextBox1.Text) > 0 AndAlso Not bGrid.Cell(bR, bC).Locked Then
            SetCell(bR, bC, Replace(bGrid.Cell(bR, bC).Text, TextBox1.Text, TextBox2.Text))
        End If
        Button1_Click(sender, e)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        MsgBox("共替换 " & Replace全部替换(TextBox1.Text, TextBox2.Text) & " 处", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub Frmfind_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' ShowTab keeps this window and shows it again.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub
End Class
