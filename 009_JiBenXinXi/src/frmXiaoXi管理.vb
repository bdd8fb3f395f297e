''' <summary>
''' A form that fills Grid1 through an XiaoXi instance, using show我的消息 for the user in
''' gllei.gShezhi公设置.G_yonghu, or show我发送的消息toGrid when RadioButton2 is checked. Clicking a row's
''' hyperlink passes that row's column-0 Tag to readXiaoXi读消息. The delete button visits each ticked
''' row and calls del接收用户删除 or del发送人删除, depending on RadioButton1. It gathers any error text into
''' one prompt and reloads the grid only if no row failed.
''' </summary>
Public Class frmXiaoXi管理
    Private bxiaoxilei As New XiaoXi
    Private gllei As New gl.gl(True)
    Private Sub frmXiaoXi管理_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bxiaoxilei.show我的消息(Grid1, gllei.gShezhi公设置.G_yonghu, True)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            bxiaoxilei.show我发送的消息toGrid(Grid1)
        Else
            bxiaoxilei.show我的消息(Grid1, gllei.gShezhi公设置.G_yonghu, True)
        End If
    End Sub

    Private Sub Grid1_HyperLinkClick(ByVal Sender As System.Object, ByVal e As FlexCell.Grid.HyperLinkClickEventArgs) Handles Grid1.HyperLinkClick
        ' Changed with an empty URL stops the grid from following the link itself, so the row's
        ' Tag drives the action instead.
        e.Changed = True
        e.URL = ""
        ' Row 0 is the header, so clicks there are ignored.
        If e.Row > 0 Then
            If Grid1.Cell(e.Row, 0).Tag <> "" Then
                Dim b As New XiaoXi
                b.readXiaoXi读消息(Grid1.Cell(e.Row, 0).Tag, False)
            End If
        End If
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Answering No leaves before any row is touched.
        If MsgBox("真的要删除吗？", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, "提示") = MsgBoxResult.No Then Exit Sub
        If Grid1.Rows > 1 Then
            Dim ischeck As Boolean = False
            Dim tishi As String = ""
            ' Starts at 1 to skip the header; with only the header row present, nothing runs.
            For i As Integer = 1 To Grid1.Rows - 1
                Dim xiaoxiid As String = ""
                ' Column 1 reading "1" marks a ticked row, and its column-0 Tag is the id handed
                ' to the delete call.
                If Grid1.Cell(i, 1).Text = "1" Then
                    ischeck = True
                    If RadioButton1.Checked Then
                        xiaoxiid = bxiaoxilei.del接收用户删除(Grid1.Cell(i, 0).Tag)
                        ' An empty return means success; any other text is added with its row
                        ' number, so failures on rows 2 and 5 give two lines joined by
                        ' gllei.ts.H回车.
                        If xiaoxiid <> "" Then
                            If tishi = "" Then
                                tishi = "第" & i.ToString & " 行信息删除出错，" & xiaoxiid
                            Else
                                tishi = tishi & gllei.ts.H回车 & "第" & i.ToString & " 行信息删除出错，" & xiaoxiid
                            End If
                        End If
                    Else
                        xiaoxiid = bxiaoxilei.del发送人删除(Grid1.Cell(i, 0).Tag)
                        If xiaoxiid <> "" Then
                            If tishi = "" Then
                                tishi = "第" & i.ToString & " 行信息删除出错，" & xiaoxiid
                            Else
                                tishi = tishi & gllei.ts.H回车 & "第" & i.ToString & " 行信息删除出错，" & xiaoxiid
                            End If
                        End If
                    End If

                End If
            Next
            ' A failure on any row skips the reload, so the grid keeps showing the ticked rows.
            If tishi <> "" Then
                MsgBox(tishi, MsgBoxStyle.Information, "提示")
            Else
                If ischeck = False Then
                    MsgBox("请至少选择一条要删除的内容", MsgBoxStyle.Information, "提示")
                Else
                    If RadioButton2.Checked Then
                        bxiaoxilei.show我发送的消息toGrid(Grid1)
                    Else
                        bxiaoxilei.show我的消息(Grid1, gllei.gShezhi公设置.G_yonghu, True)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmXiaoXi管理_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The grid sits one radio-button height plus 10 below the toolbar, and is 10 narrower than
        ' the client area, with a 5-pixel left margin.
        Grid1.Height = Me.ClientSize.Height - Me.ToolStrip1.Height - Me.RadioButton1.Height * 2
        Grid1.Top = Me.ToolStrip1.Height + Me.RadioButton1.Height + 10
        Grid1.Width = Me.ClientSize.Width - 10
        Grid1.Left = 5

    End Sub
End Class
