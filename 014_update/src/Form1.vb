''' <summary>
''' Runs an updater window. On load it builds a SQL connection string from edit.txt in the startup
''' folder, and a one-shot Timer2 tick then tests the connection, reads settings from the edit
''' table, fills Grid1 from Updatetab and starts bupdata.updata on a background thread. The bupdata
''' event handlers only copy progress and the finish flag into form fields, and Timer1 polls those
''' fields on the UI thread to drive the progress bars, tick off rows and show the summary. Closing
''' is refused until the update finishes and enables Button1.
''' </summary>
Public Class Form1
    Dim gllei As New DataTableBuilder
    Dim Connstr As String
    ''' <summary>
    ''' Declared WithEvents so the finish and JD进度 handlers below receive its events; its updata
    ''' method is what the thread started in Timer2_Tick runs.
    ''' </summary>
    Private WithEvents bupdata As New Gengxinglei

    Dim mypass As New PassWordzh2

    Public G_File As String
    ''' <summary>
    ''' Progress snapshot written by bupdata_JD进度 and read by Timer1: bd and bdchang feed
    ''' ProgressBar1, bz and bzchang feed ProgressBar2.
    ''' </summary>
    Dim bdchang As Integer, bd As Integer, bz As Integer, bzchang As Integer
    Dim updateend As Boolean
    ''' <summary>
    ''' Value of the 最新号 setting, passed as the thread argument to bupdata.updata; it stays empty if
    ''' that row is absent.
    ''' </summary>
    Dim bJLJian As String = ""
    ''' <summary>
    ''' When "1", the form runs the marked files and closes itself once the update ends.
    ''' </summary>
    Dim bauteclo As String = ""

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Button1 is enabled only after Timer1 sees the update finish, so the window cannot close
        ' while the download thread is working.
        If Button1.Enabled = False Then
            e.Cancel = True
            Exit Sub
        Else

        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.BackColor = Color.Transparent
        Label1.Parent = Me.PictureBox1
        TextBox1.Visible = False
        ' The notes box starts hidden, so the grid takes over its height; Button2_Click reverses
        ' this.
        Grid1.Height = Grid1.Height + TextBox1.Height
        bxg_XTML = Application.StartupPath
        ' Column 0 is zero width and only carries the filename|Banben|Lujing key in its Tag.
        Grid1.Column(0).Width = 0
        Grid1.Column(1).Width = 45
        Grid1.Column(1).CellType = FlexCell.CellTypeEnum.flexCellTypeCheckBox
        Grid1.Cell(0, 1).Text = "已同步"
        Grid1.Cell(0, 2).Text = "文件名"
        Grid1.Cell(0, 1).Alignment = FlexCell.AlignmentEnum.flexAlignCenterCenter
        Grid1.Cell(0, 2).Alignment = FlexCell.AlignmentEnum.flexAlignCenterCenter
        Grid1.Locked = True
        Grid1.Rows = 1
        Dim read As New ReadAndWriteText
        G_LuJing = Application.StartupPath


        Try
            ' The first two lines of edit.txt give the server and database, and the third and
            ' fourth go through Pass解密. Any failure shows a message, and End stops the
            ' application.
            Connstr = "data source=" & read.ReadLineAt(1, bxg_XTML & "\edit.txt") & _
                                                       ";initial catalog=" & read.ReadLineAt(2, bxg_XTML & "\edit.txt") & _
                                                       ";user id=" & mypass.Pass解密(read.ReadLineAt(3, bxg_XTML & "\edit.txt"), 2013) & _
                                                       ";password=" & mypass.Pass解密(read.ReadLineAt(4, bxg_XTML & "\edit.txt"), 2010) & ";"
        Catch ex As Exception
            MsgBox("连接出错！", MsgBoxStyle.Exclamation, "出错")
            End
        End Try

        ' Work is deferred to Timer2, which turns itself off after one tick.
        Timer2.Enabled = True
    End Sub

    Private Sub bupdata_finish(ByVal shuoming As String) Handles bupdata.finish
        updateend = True
    End Sub

    ''' <summary>
    ''' Only stores values; Timer1 copies them into the controls on the UI thread.
    ''' </summary>
    Private Sub bupdata_JD进度(ByVal name As String, ByVal zong As Integer, ByVal zongchang As Integer, ByVal dang As Integer, ByVal dangchang As Integer) Handles bupdata.JD进度
        bdchang = dangchang
        bd = dang
        bzchang = zongchang
        bz = zong

        G_File = name
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Both totals must be positive before they become Maximum values. Math.Min keeps each
        ' Value within range, because a Value above Maximum would throw.
        If bdchang > 0 And bzchang > 0 Then
            ProgressBar1.Maximum = bdchang

            ProgressBar1.Value = Math.Min(bd, ProgressBar1.Maximum)

            ProgressBar2.Maximum = bzchang

            ProgressBar2.Value = Math.Min(bz, ProgressBar2.Maximum)
        End If


        Label2.Text = "正在下载:" + G_File

        Dim bbp As Integer
        ' Each row's key tag is compared with QuShu items 1 to bbp, and a match ticks its check
        ' column. Every tick rescans all rows.
        bbp = gllei._segmenter.ZuShu(g_YiYou)
        If bbp > 0 Then

            For d = 1 To Grid1.Rows - 1
                For dd = 1 To bbp
                    If Grid1.Cell(d, 0).Tag = gllei._segmenter.QuShu(g_YiYou, dd) Then
                        Grid1.Cell(d, 1).Text = 1
                        Exit For
                    End If
                Next
            Next
        End If
        If updateend = True Then

            Label1.Text = "更新完成，程序文件共" + Str(Grid1.Rows - 1) + "个，" + "本次共更新文件" + G_UPdataShuliang.ToString + "个。"
            Label2.Text = ""
            Button1.Enabled = True
            ' Button1 was enabled just above, so FormClosing lets this Close through; the lines
            ' after this block still run.
            If bauteclo = "1" Then

                aRun()
                Me.Close()
            End If
            ProgressBar1.Visible = False
            ProgressBar2.Visible = False
            PictureBox2.Visible = False
            Timer1.Enabled = False
            Button2.Visible = True

        End If

    End Sub
    Private Sub aRun()
        ' Only rows with Run = "1" got a path in their column 2 tag, so only those files start. A
        ' failure is reported and the loop continues.
        If Grid1.Rows > 1 Then
            For e = 1 To Grid1.Rows - 1
                If Grid1.Cell(e, 2).Tag <> "" Then
                    Try
                        Process.Start(Grid1.Cell(e, 2).Tag)
                    Catch ex As Exception
                        MsgBox(Err.Description + " " + Grid1.Cell(e, 2).Tag, MsgBoxStyle.Exclamation, "打开文件出错提示")
                    End Try
                End If
            Next
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        aRun()
        Me.Close()

    End Sub

    Private Sub Grid1_RowColChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.RowColChangeEventArgs) Handles Grid1.RowColChange
        If e.Row > 0 Then
            ' Column 1's tag holds the Gongneng text, plus a note when the file auto-runs.
            TextBox1.Text = Grid1.Cell(e.Row, 1).Tag
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBox1.Visible = False Then
            TextBox1.Visible = True
            Grid1.Height = TextBox1.Top - Grid1.Top
        Else
            TextBox1.Visible = False
            Grid1.Height = Grid1.Height + TextBox1.Height
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick


        ' Conn is opened and closed only to test connectivity; a failure ends the application
        ' before any query.
        Conn.ConnectionString = Connstr
        Try
            Conn.Open()
            Conn.Close()


        Catch ex As Exception
            MsgBox("连接出错！", MsgBoxStyle.Exclamation, "出错")
            End
        End Try

        Dim dttt As New DataTable
        dttt = gllei.GetDataTable("select * from edit where lei='自动更新程序'")
        If dttt.Rows.Count > 0 Then
            For p = 0 To dttt.Rows.Count - 1
                ' A later row with the same name overwrites an earlier value.
                If dttt.Rows(p)("name").ToString = "最新号" Then
                    bJLJian = dttt.Rows(p)("zhi1").ToString
                End If
                If dttt.Rows(p)("name").ToString = "是否自动关闭" Then
                    bauteclo = dttt.Rows(p)("zhi1").ToString
                End If
            Next
        End If
        Dim dt As New DataTable
        dt = gllei.GetDataTable("select * from Updatetab order by Shunxu")
        If dt.Rows.Count > 0 Then
            ' Row 0 is the header, so data row d goes to grid row d+1. For example, filename
            ' a.exe, Banben 3 and Lujing \bin\ give the key a.exe|3|\bin\, and with Run = 1 the
            ' column 2 tag becomes the startup folder followed by \bin\a.exe.
            Grid1.Rows = dt.Rows.Count + 1

            For d = 0 To dt.Rows.Count - 1
                Grid1.Cell(d + 1, 2).Text = dt.Rows(d)("filename").ToString
                Grid1.Cell(d + 1, 0).Tag = dt.Rows(d)("filename").ToString & "|" & dt.Rows(d)("Banben").ToString & "|" & dt.Rows(d)("Lujing").ToString
                Grid1.Cell(d + 1, 1).Tag = dt.Rows(d)("Gongneng").ToString
                If dt.Rows(d)("Run").ToString = "1" Then
                    Grid1.Cell(d + 1, 1).Tag = Grid1.Cell(d + 1, 1).Tag + gllei._segmenter.H回车 + "更新程序关闭后自动运行"
                End If
                If dt.Rows(d)("Run").ToString = "1" Then
                    Grid1.Cell(d + 1, 2).Tag = bxg_XTML & dt.Rows(d)("Lujing").ToString & dt.Rows(d)("filename").ToString
                End If
            Next

        End If
        Dim t As New Threading.Thread(AddressOf bupdata.updata)

        Try
            t.Start(bJLJian)
        Catch ex As Exception
            MsgBox("出错，请联系管理员！" & Err.Description, MsgBoxStyle.Information, "提示")
        End Try
        Timer2.Enabled = False
    End Sub


End Class
