' A Windows form that creates a SQL Server database on the local server by restoring a backup
' file, and saves connection details to a text file. Button1 picks the backup file, Button3 picks
' the folder for the data and log files, and Button2 runs the restore with the user ID and
' password typed on the form. Button4 writes the host address, database name and the two
' credential fields, each passed through Pass加密, to a chosen text file.
Imports System.IO
Imports TextSet.PassWordzh2
Imports ReadAndWriteText
Imports System.Data.SqlClient
Public Class frm创建数据库

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Adds a trailing backslash so the file names appended later join cleanly, e.g. D:\db
        ' becomes D:\db\ and then D:\db\Sales_Data.mdf.
        If Not TextBox5.Text = "" Then
            If Not Microsoft.VisualBasic.Right(TextBox5.Text, 1) = "\" Then
                TextBox5.Text = TextBox5.Text + "\"
            End If
        End If
        Dim sSqlDataSource As String         '连接需字符串   
        Dim cnSc如果连接 As SqlConnection    '连接先声明对像
        Dim DA As String
        Dim adp As SqlDataAdapter
        Dim cb As SqlCommandBuilder
        Dim dt As DataTable
        Dim sm As SqlCommand
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = "."
        csb.UserID = TextBox2.Text
        csb.Password = TextBox3.Text
        sSqlDataSource = csb.ConnectionString         'master为默认   
        cnSc如果连接 = New SqlConnection(sSqlDataSource)   '实例化SqlCmd连接
        Try
        Try
            ' On a failed open the outer Finally still disposes the connection after Exit Sub.
            If Not cnSc如果连接.State = ConnectionState.Open Then cnSc如果连接.Open()

        Catch ex As Exception
            MsgBox(Err.Description)
            Exit Sub
        End Try
        DA = "select * from master.dbo.sysdatabases where name=@name"
        ' The adapter opens its own connection from the connection string, so this existence check
        ' does not depend on the connection opened above.
        adp = New SqlDataAdapter(DA, sSqlDataSource)
        adp.SelectCommand.Parameters.AddWithValue("@name", TextBox4.Text)
        cb = New SqlCommandBuilder(adp)
        dt = New DataTable
        adp.Fill(dt)
        If dt IsNot Nothing Then
            If dt.Rows.Count > 0 Then
                ' Answering No stops before anything is created or restored. Yes continues, and
                ' the REPLACE option lets the restore overwrite the existing database.
                If MsgBox("要保存的数据库已存在，是否覆盖?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "提示") = MsgBoxResult.No Then Exit Sub
            End If
        End If
        ' With a target folder given, the restore moves the backup's fixed logical data and log
        ' names to that folder. Without one, the files go wherever the server places them.
        If Not TextBox5.Text = "" Then
            Dim Mcmd As SqlCommand
            Mcmd = New SqlCommand("RESTORE FILELISTONLY FROM DISK = @disk", cnSc如果连接)
            Mcmd.Parameters.AddWithValue("@disk", Trim(TextBox1.Text))
            Try
                ' Reads the backup's file list only to check that the file is readable as a
                ' backup. Any error ends the click here, before the restore.
                Mcmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(Err.Description)
                Exit Sub
            End Try
            sSqlDataSource = " RESTORE DATABASE @db FROM DISK=@disk with move 'JiTuanGuanKong_Data' to @data ,move 'JiTuanGuanKong_Log' to @log ,replace "
            sm = New SqlCommand(sSqlDataSource, cnSc如果连接)
            sm.Parameters.AddWithValue("@db", Trim(TextBox4.Text))
            sm.Parameters.AddWithValue("@disk", TextBox1.Text)
            sm.Parameters.AddWithValue("@data", TextBox5.Text + TextBox4.Text + "_Data.mdf")
            sm.Parameters.AddWithValue("@log", TextBox5.Text + TextBox4.Text + "_Log.ldf")
        Else
            Dim cnStrCmd As String       'sql查询语句   
            Dim scm As SqlCommand

            ' Doubling ] keeps the name one bracketed identifier, e.g. a]b becomes [a]]b].
            cnStrCmd = "CREATE DATABASE  [" + Replace(Trim(TextBox4.Text), "]", "]]") + "]"
            scm = New SqlCommand(cnStrCmd, cnSc如果连接)
            Try
                ' An empty database is created only when the lookup found none. An existing one is
                ' left for the restore to replace.
                If dt.Rows.Count = 0 Then scm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(Err.Description)
                Exit Sub
            End Try
            ' REPLACE lets the restore overwrite the empty database just created, or the existing one.
            sSqlDataSource = " RESTORE DATABASE @db FROM DISK=@disk with replace "
            sm = New SqlCommand(sSqlDataSource, cnSc如果连接)
            sm.Parameters.AddWithValue("@db", Trim(TextBox4.Text))
            sm.Parameters.AddWithValue("@disk", TextBox1.Text)
        End If

        ' The timeout is in seconds, so long restores are not cut off by the default limit.
        sm.CommandTimeout = 999999999
        Try
            sm.ExecuteNonQuery()
            MsgBox("成功创建完成！", MsgBoxStyle.Information, "提示")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        Finally
            cnSc如果连接.Dispose()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim aa As New OpenFileDialog()
        If aa.ShowDialog = Windows.Forms.DialogResult.OK Then

            TextBox1.Text = aa.FileName

        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim a As New SaveFileDialog
        a.FileName = "保存位置"
        a.Title = "数据库文件物理保存位置选择"
        If a.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim sbcomstr As String
            Dim i As Integer

            ' Keeps everything up to the last backslash, e.g. D:\db\保存位置 gives i = 6 and D:\db\. A
            ' name with no backslash gives i = 0 and an empty folder.
            i = InStrRev(a.FileName, "\")

            sbcomstr = Mid(a.FileName, 1, i)
            TextBox5.Text = sbcomstr
            If Not TextBox5.Text = "" Then
                If Not Microsoft.VisualBasic.Right(TextBox5.Text, 1) = "\" Then
                    TextBox5.Text = TextBox5.Text + "\"
                End If
            End If
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '加密串
        Dim sb As New PassWordzh2

        Dim SaveFile1 As New SaveFileDialog
        SaveFile1.DefaultExt = ".txt"
        SaveFile1.Filter = "文本文件|*.txt"
        If SaveFile1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Dir returns an empty string when nothing exists at the path, so an empty file is
            ' created first. The StreamWriter below then overwrites it.
            If Dir(SaveFile1.FileName, FileAttribute.Directory) = "" Then
                Dim aa As IO.FileStream = IO.File.Create(SaveFile1.FileName)
                aa.Close()
                aa.Dispose()
            End If
            Dim text As New ReadAndWriteText.ReadAndWriteText
            Dim aa1 As IO.StreamWriter = New IO.StreamWriter(SaveFile1.FileName, False)
            ' Only the first address in the host's list is written.
            Dim ipe1 As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName)
            Dim aryIPAddress1() As System.Net.IPAddress = ipe1.AddressList
            ' Lines are written in a fixed order: address, database name, then the user ID and
            ' password fields, each passed through Pass加密 with a different second argument.
            ' Whatever reads this file must use the same order and arguments.
            aa1.WriteLine(aryIPAddress1(0))
            aa1.WriteLine(TextBox4.Text)
            aa1.WriteLine(sb.Pass加密(TextBox2.Text, 2013))
            aa1.WriteLine(sb.Pass加密(TextBox3.Text, 2010))
            aa1.Close()
            aa1.Dispose()
        End If
    End Sub

    Private Sub LineShape1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineShape1.Click

    End Sub

    Private Sub frm创建数据库_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
