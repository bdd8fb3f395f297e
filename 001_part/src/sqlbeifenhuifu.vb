''' <summary>
''' Backs up a SQL Server database to a file the user chooses. savesql builds a connection string
''' from entries of edit.txt under G_LuJing, passing the user id and password through mypass.Pass解密.
''' It then runs a parameterized BACKUP DATABASE and reports success or the error message in a
''' message box.
''' </summary>
Public Class sqlBeiFenHuiFu
    Dim bxredatext As New ReadAndWriteText.ReadAndWriteText
    Dim mypass As New TextSet.PassWordzh2

    Sub savesql()
        Dim mysave As New SaveFileDialog
        Dim sProvider As String
        Dim sFileName1 As String
        ' If the save dialog is cancelled, nothing is read or run.
        If mysave.ShowDialog() = Windows.Forms.DialogResult.OK Then

            sFileName1 = mysave.FileName
            ' "data source=." targets the local default instance. Entry 2 of edit.txt is used both
            ' as the catalog here and as @dbname below. Entries 3 and 4 go through Pass解密 with
            ' different numeric arguments.
            sProvider = "data source=.;initial catalog=" & bxredatext.R(2, G_LuJing & "\edit.txt") & _
                                  ";user id=" & mypass.Pass解密(bxredatext.R(3, G_LuJing & "\edit.txt"), 2013) & _
                                  ";password=" & mypass.Pass解密(bxredatext.R(4, G_LuJing & "\edit.txt"), 2010) & ";"
            Dim mycn As New SqlClient.SqlConnection(sProvider)
            Dim sCom As String = "backup database @dbname to disk=@disk"
            Dim deleteCommand As New SqlClient.SqlCommand(sCom, mycn)
            deleteCommand.Parameters.AddWithValue("@dbname", bxredatext.R(2, G_LuJing & "\edit.txt"))
            deleteCommand.Parameters.AddWithValue("@disk", sFileName1)
            ' Open sits inside the Try, so a bad connection string or login is shown as a warning
            ' instead of reaching the caller.
            Try
                Dim a As Integer
                mycn.Open()
                a = deleteCommand.ExecuteNonQuery()
                MessageBox.Show("数据库备份成功！", "信息提示：", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "错误提示：", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' Close also runs when Open failed; SqlConnection accepts Close on a connection
                ' that is not open.
                mycn.Close()
            End Try
        End If
    End Sub


End Class
