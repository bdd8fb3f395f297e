''' <summary>
''' Form that gathers message recipients in Grid1 and hands them, with the text of TextBox2 and
''' TextBox1, to bxx.FaSong发送. Grid1 row 0 is the header; each later row shows a name in column 1
''' and keeps its bid in the Tag of column 0. The constructor may preload one recipient. Load then
''' builds the grid and a random code that must be typed into TextBox3 before Button1 sends.
''' bfs是否已发送 links sending to closing: unless a send succeeded, FormClosing calls bxx.Del文件.
''' </summary>
Public Class FrmXiaoXi
    Dim bxx As New XiaoXi
    Dim byhlei As New YongHu("")
    Dim bgset As New SetGrid.SetGrid
    Dim bfs是否已发送 As Boolean
    Dim gllei As New gl.gl(True)
    Dim bsb识别 As Integer
    Private Sub FrmXiaoXi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, whether Button2, the window close box or Me.Close after a
        ' failed send, so only a successful send skips Del文件.
        If bfs是否已发送 = False Then
            bxx.Del文件()
        End If
    End Sub

    Private Sub FrmXiaoXi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rnd gives 0 to 9999 here. Whatever BuZu returns is turned back into an Integer by CInt,
        ' so the stored code and the label never show leading zeros, and TextBox3 is compared
        ' against that form.
        bsb识别 = CInt(gllei.ts.BuZu(CStr(Int(10000 * Rnd())), "0", 4))
        Label1.Text = "请输识别码" & bsb识别.ToString
        Label1.AutoSize = True
        '设置表格
        Grid1.BackColor1 = Drawing.Color.FromArgb(CType(231, Byte), CType(235, Byte), CType(247, Byte))
        Grid1.BackColor2 = Drawing.Color.FromArgb(CType(239, Byte), CType(243, Byte), CType(255, Byte))
        Grid1.Cols = 2
        Grid1.Column(0).Width = 20
        Grid1.Cell(0, 1).Text = "用户名"
        Grid1.ExtendLastCol = True

        byhlei.bzt = gllei.gShezhi公设置.G_zhangTao
        ' CheckBox2 is shown only when byhlei grants "主体管理员" for G_ZhuTi; Button1 reads it to
        ' choose 9 instead of 10.
        If byhlei.qx权限单个("主体管理员", gllei.gShezhi公设置.G_ZhuTi) Then
            CheckBox2.Visible = True
        Else
            CheckBox2.Visible = False
        End If
        ' Applies the layout once before the form is first shown.
        FrmXiaoXi_Resize(sender, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox3.Text = "" Then
            MsgBox("没有输入识别码!", MsgBoxStyle.Information, "提示")
            TextBox3.Focus()
            TextBox3.SelectAll()
            Exit Sub
        End If
        ' The check is a plain string compare, so input with leading zeros or spaces is rejected.
        If TextBox3.Text <> bsb识别.ToString Then
            MsgBox("识别码不正确！", MsgBoxStyle.Information, "提示")
            TextBox3.Focus()
            TextBox3.SelectAll()
            Exit Sub
        End If

        Dim bid接收人 As String
        bid接收人 = ""
        ' A single row means only the header, so no recipient has been added.
        If Grid1.Rows = 1 Then
            MsgBox("没有选择要接收消息的用户", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        ' Bids are taken from the column 0 Tags and joined with commas; rows with bids 7 and 12
        ' give "7,12".
        For i As Integer = 1 To Grid1.Rows - 1
            If bid接收人 = "" Then
                bid接收人 = Grid1.Cell(i, 0).Tag
            Else
                bid接收人 = bid接收人 & "," & Grid1.Cell(i, 0).Tag
            End If
        Next
        Dim bys As String
        bys = ""
        Dim bint1 As Integer
        bint1 = 10
        If CheckBox2.Checked = True Then
            bint1 = 9
        End If
        bys = bxx.FaSong发送(bid接收人, TextBox2.Text, TextBox1.Text, bint1, CheckBox1.Checked, "")
        ' FaSong发送 reports success with an empty string. Any other text is shown as the error, and
        ' the form stays open so the user can retry.
        If bys = "" Then
            MsgBox("发送成功", MsgBoxStyle.Information, "提示")
            bfs是否已发送 = True
            Me.Close()
        Else
            MsgBox(bys, MsgBoxStyle.Exclamation, "提示")
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        bxx.updatafile文件()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim byh As New YongHu("")
        Dim bs班级 As String
        bs班级 = byh.ShowYongHufrom("", "", "", True)
        Dim bdt As New DataTable

        ' An empty result from ShowYongHufrom is treated as nothing chosen.
        If bs班级 <> "" Then
            Grid1.AutoRedraw = False
            bdt = byhlei.GetYongHutabfortext(bs班级)
            If bdt.Rows.Count > 0 Then
                For i As Integer = 0 To bdt.Rows.Count - 1
                    ' A result of 0 from FindTextForRow is treated as not found, so a name already
                    ' listed is not added again.
                    If bgset.FindTextForRow(Grid1, "用户名", bdt.Rows(i).Item("Name"), True) = 0 Then
                        Grid1.Rows = Grid1.Rows + 1
                        Grid1.Cell(Grid1.Rows - 1, 1).Text = bdt.Rows(i).Item("name").ToString
                        Grid1.Cell(Grid1.Rows - 1, 0).Tag = bdt.Rows(i).Item("bid").ToString
                    End If
                Next
            End If
            Grid1.AutoRedraw = True
            Grid1.Refresh()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i1 As Integer
        If Grid1.Selection.FirstRow > 0 Then
            Grid1.AutoRedraw = False
            ' Each delete moves the next selected row up into FirstRow, so deleting FirstRow once
            ' per selected row clears the whole block; for a selection of rows 2 to 4, row 2 is
            ' deleted three times. The FirstRow > 0 check keeps header row 0.
            For i1 = Grid1.Selection.FirstRow To Grid1.Selection.LastRow
                Grid1.Row(Grid1.Selection.FirstRow).Delete()
            Next
            Grid1.AutoRedraw = True
            Grid1.Refresh()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Public Sub New(Optional ByVal mr默认接收人 As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim gllei As New gl.gl(True)
        byhlei.bzt = gllei.gShezhi公设置.G_zhangTao
        If mr默认接收人 <> "" Then
            ' Row 0 is the header, so two rows hold exactly the one preset recipient.
            Grid1.Rows = 2
            Grid1.Cell(1, 1).Text = byhlei.GetNameforBid(mr默认接收人)
            Grid1.Cell(1, 0).Tag = mr默认接收人
        Else
            Grid1.Rows = 1
        End If
    End Sub

    Private Sub FrmXiaoXi_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Grid1 fills the height, leaving room for Button4 and an 8 pixel margin below.
        Grid1.Height = Me.ClientSize.Height - Button4.Height - 8
        Grid1.Top = 2
        Grid1.Left = 3

        Button4.Left = 5
        Button4.Top = Grid1.Height + 2

        Button5.Top = Grid1.Height + 2

        TextBox2.Top = Button4.Height
        Button3.Top = TextBox2.Top
        TextBox1.Top = TextBox2.Top + TextBox2.Height + 2
        TextBox1.Height = Grid1.Height - TextBox1.Top - Button1.Height

        ' Places Button1 in the middle of the space below TextBox1, raised by 12. With a client
        ' height of 400 and TextBox1 ending at 340, Top = 340 + (60/2 − 12) = 358.
        Button1.Top = TextBox1.Top + TextBox1.Height + ((Me.ClientSize.Height - TextBox1.Top - TextBox1.Height) / 2 - 12)
        Button2.Top = Button1.Top

        CheckBox1.Top = Button1.Top + 3
        CheckBox2.Top = CheckBox1.Top
        CheckBox1.Left = Grid1.Width + 20
        CheckBox2.Left = CheckBox1.Left + CheckBox1.Width + 20
        Button1.Left = Me.ClientSize.Width - Button1.Width * 3
        Button2.Left = Button1.Left + Button1.Width + Button1.Width / 2
        Button3.Left = Me.ClientSize.Width - Button3.Width - 10
        TextBox2.Left = Grid1.Width + Grid1.Left + 2
        TextBox1.Left = TextBox2.Left
        TextBox2.Width = Me.ClientSize.Width - Grid1.Width - 2 - Button3.Width - 16
        TextBox1.Width = Me.ClientSize.Width - Grid1.Width - 2 - 12

        Label1.Top = CheckBox2.Top
        Label1.Left = CheckBox2.Left + CheckBox2.Width + 10
        TextBox3.Left = Label1.Left + Label1.Width + 2
        TextBox3.Top = Label1.Top - 3
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicking the label draws a new code, which replaces the old one for the check in
        ' Button1.
        bsb识别 = CInt(gllei.ts.BuZu(CStr(Int(10000 * Rnd())), "0", 4))
        Label1.Text = "请输识别码" & bsb识别.ToString
    End Sub
End Class
