''' <summary>
''' A form that lists stored files in a grid and lets the user upload, delete and download them
''' through a FileSet文件控制 instance built in the constructor from six context strings. Upload, delete
''' and download each call that instance and show any message it returns; a successful upload or
''' delete rebuilds the grid through Wgrid. Progress events raised by the instance write status text
''' into Label2. Row 0 of Grid1 is the header, so a file is selected only when Selection.FirstRow is
''' above 0. Read-only mode hides the upload and delete buttons.
''' </summary>
Public Class filesave文件系统窗体
    Public WithEvents bxfilelei As FileSet文件控制
    Private bgset As New SetGrid
    Public bonly只读 As Boolean
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filename = ""
        ' Cancelling the dialog leaves the grid and the status label untouched.
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If OpenFileDialog1.FileName <> "" Then
            filename = OpenFileDialog1.FileName
            ' GetFileName gives an empty string when the path ends in a directory separator, so
            ' such a selection is ignored.
            Dim mynames = System.IO.Path.GetFileName(filename)
            If mynames <> "" Then
                '存储该文件
                Dim msga As String
                ' bxfilelei calls return an empty string on success and a message text on failure.
                ' The same rule applies to delete and download.
                msga = bxfilelei.AddFile("", filename, "", "", False)
                If msga <> "" Then
                    ' Clears any progress text the upload events may already have written before
                    ' the failure message appears.
                    Label2.Text = ""
                    MsgBox(msga, MsgBoxStyle.Information, "提示")
                Else
                    Wgrid()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' 解释数据 至grid和显示
    ''' </summary>
    ''' <remarks></remarks>
    Sub Wgrid()
        Dim mytable As New DataTable
        mytable = bxfilelei.Gettab条件("")

        ' The grid is sized to the data rows plus the header row, so an empty table shrinks it to
        ' just the header and no stale rows remain.
        Grid1.Rows = mytable.Rows.Count + 1
        If mytable.Rows.Count > 0 Then
            bgset.DataToGridcol(mytable, "文件名,文件大小,保存时间,保存人id", "Name,mySize,mydate,ren", Grid1, 0, 1, "", "0", False)
        End If

        If Grid1.Rows > 1 Then
            For i = 1 To Grid1.Rows - 1
                ' Column 2 holds the raw size from the table. Val turns that text into a number,
                ' giving 0 for text that is not numeric, and Get大小属性 replaces the text with its
                ' formatted form.
                Grid1.Cell(i, 2).Text = bxfilelei.Get大小属性(CLng(Val(Grid1.Cell(i, 2).Text)))
            Next
        End If
        bgset.AutoFit自动调整列宽(Grid1)
    End Sub

    Private Sub FileStore_w写入前打开文件(ByVal name As String, ByVal filename真文件名 As String) Handles bxfilelei.w写入前打开文件
        ' Calling DoEvents before and after the label update lets the form repaint while the
        ' transfer is still running.
        Application.DoEvents()
        Label2.Text = "打开文件 " & name & " 成功"
        Application.DoEvents()
    End Sub

    Private Sub FileStore_w写入数据库成功(ByVal name As String, ByVal filename真文件名 As String) Handles bxfilelei.w写入数据库成功
        Application.DoEvents()
        Label2.Text = "上传 " & name & " 成功"
        Application.DoEvents()
    End Sub

    Private Sub filesave文件系统窗体_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns are defined before Wgrid fills them, and every column is locked afterwards
        ' so the grid is view-only.
        bgset.setGeShi("文件名,文件大小,保存时间,保存人id", "", Grid1)
        Wgrid()
        For i = 0 To Grid1.Cols - 1
            Grid1.Column(i).Locked = True
        Next
        ' Column 0 is hidden from the user.
        Grid1.Column(0).Visible = False
        Grid1.SelectionMode = FlexCell.SelectionModeEnum.ByRow
        Grid1.MultiSelect = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Grid1.Selection.FirstRow > 0 Then
            If MsgBox("真的要删除吗？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "提示") = MsgBoxResult.Yes Then
                ' The file is identified by the text in the row's 文件名 cell, not by its row
                ' position.
                Dim msga = bxfilelei.DelRow删(bgset.MeCell(Grid1, Grid1.Selection.FirstRow, "文件名"), "")
                If msga <> "" Then
                    MsgBox(msga, MsgBoxStyle.Exclamation, "提示")

                Else
                    Wgrid()
                End If


            End If

        Else
            MsgBox("没有选定有效的文件行！", MsgBoxStyle.Information, "提示")
        End If
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Wgrid()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Grid1.Selection.FirstRow > 0 Then
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.FileName = bgset.MeCell(Grid1, Grid1.Selection.FirstRow, "文件名")
            SaveFileDialog1.AddExtension = True

            SaveFileDialog1.CheckPathExists = True

            ' The stored name's extension becomes the default, so with AddExtension set, a name
            ' typed without an extension gets that one appended.
            SaveFileDialog1.DefaultExt = System.IO.Path.GetExtension(SaveFileDialog1.FileName)
            If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If SaveFileDialog1.FileName <> "" Then
                    Dim mydao = bxfilelei.DownLoad下载(bgset.MeCell(Grid1, Grid1.Selection.FirstRow, "文件名"), SaveFileDialog1.FileName)

                    If mydao <> "" Then
                        MsgBox(mydao, MsgBoxStyle.Exclamation, "提示")
                    Else
                        MsgBox("保存成功 至 " & SaveFileDialog1.FileName, MsgBoxStyle.Information, "提示")
                    End If
                End If
            End If
        Else
            MsgBox("没有选定有效的文件行！", MsgBoxStyle.Information, "提示")
        End If
    End Sub

    Private Sub FileStore_ReadEnd读完数据库(ByVal name As String, ByVal filename真文件名 As String, ByVal count总数 As Integer) Handles bxfilelei.ReadEnd读完数据库
        Application.DoEvents()
        Label2.Text = "已读取: " & name
        Application.DoEvents()
    End Sub

    Private Sub FileStore_WrithEnd写入文件完成(ByVal name As String, ByVal path实际路径 As String, ByVal row第几个 As Integer) Handles bxfilelei.WrithEnd写入文件完成
        Application.DoEvents()
        Label2.Text = "保存: " & name & "至 " & path实际路径 & " 完成"
        Application.DoEvents()
    End Sub

    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub Grid1_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ' Double-clicking reuses the download handler, so the same header-row check applies.
        Button3_Click(Sender, e)
    End Sub

  
    Public Sub New(ByVal zt账套 As String, ByVal zhuti主体 As String, ByVal nian年 As String, ByVal lei类 As String, ByVal xi系统 As String, ByVal yue月 As String, Optional ByVal only只读 As Boolean = False)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' bxfilelei must exist before Load runs, because Load calls Wgrid.
        bxfilelei = New FileSet文件控制(zt账套, zhuti主体, nian年, lei类, xi系统, yue月)
        bonly只读 = only只读
        ' Only the upload and delete buttons are hidden, so refresh and download still work in
        ' read-only mode.
        If bonly只读 Then
            Button1.Visible = False
            Button2.Visible = False
        End If

    End Sub
End Class
