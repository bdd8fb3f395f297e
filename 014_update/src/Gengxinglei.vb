''' <summary>
''' 更新引擎, run by Form1 on its own thread with the newest update number (edit 自动更新程序/最新号).
''' Each Updatetab row's stored bytes (shuju) are written to bxg_XTML + Lujing + filename, unless the
''' file there already holds the same bytes. Every row done adds its key filename|Banben|Lujing to
''' g_YiYou; G_UPdataShuliang counts the files written. When all are done, the number goes to line 10
''' of edit.txt, which START compares with 最新号 before launching the updater again.
''' </summary>
Public Class Gengxinglei
    Public Event JD进度(ByVal name As String, ByVal zong As Integer, ByVal zongchang As Integer, ByVal dang As Integer, ByVal dangchang As Integer)
    Public Event finish(ByVal shuoming As String)
    Dim gllei As New DataTableBuilder

    Public Sub updata(ByVal bJLJian As Object)
        Dim dt As DataTable
        Dim i As Integer
        Dim key, fname, wenjian, cuowu As String
        Dim shuju() As Byte
        Dim chang As Integer
        g_YiYou = ""
        G_UPdataShuliang = 0
        cuowu = ""
        Try
            dt = gllei.GetDataTable("select * from Updatetab order by Shunxu")
            For i = 0 To dt.Rows.Count - 1
                fname = dt.Rows(i)("filename").ToString
                key = fname & "|" & dt.Rows(i)("Banben").ToString & "|" & dt.Rows(i)("Lujing").ToString
                If Not IsDBNull(dt.Rows(i)("shuju")) Then
                    shuju = dt.Rows(i)("shuju")
                    chang = shuju.Length
                    ' Rows stored by older versions of BanBen.WFlieTodata hold one trailing byte more;
                    ' Filesize holds the file's own length.
                    If Val(dt.Rows(i)("Filesize").ToString) > 0 And Val(dt.Rows(i)("Filesize").ToString) < chang Then
                        chang = CInt(Val(dt.Rows(i)("Filesize").ToString))
                    End If
                    wenjian = IO.Path.Combine(bxg_XTML & dt.Rows(i)("Lujing").ToString, fname)
                    Try
                        If Not TongYang(wenjian, shuju, chang) Then
                            Xie写文件(wenjian, shuju, chang, fname, i, dt.Rows.Count)
                            G_UPdataShuliang = G_UPdataShuliang + 1
                        End If
                    Catch ex As Exception
                        cuowu = cuowu & fname & ":" & ex.Message & vbCrLf
                        Continue For
                    End Try
                End If
                If g_YiYou = "" Then
                    g_YiYou = key
                Else
                    g_YiYou = g_YiYou & "," & key
                End If
                RaiseEvent JD进度(fname, i + 1, dt.Rows.Count, chang, chang)
            Next
            If cuowu = "" Then
                Dim w As New ReadAndWriteText
                w.WriteLineAt(10, CStr(bJLJian), bxg_XTML & "\edit.txt")
            End If
        Catch ex As Exception
            cuowu = cuowu & ex.Message
        End Try
        RaiseEvent finish(cuowu)
    End Sub

    '本地文件已是同样的内容
    Private Function TongYang(ByVal wenjian As String, ByVal shuju() As Byte, ByVal chang As Integer) As Boolean
        If Not IO.File.Exists(wenjian) Then Return False
        Dim you() As Byte = IO.File.ReadAllBytes(wenjian)
        If you.Length <> chang Then Return False
        For j As Integer = 0 To chang - 1
            If you(j) <> shuju(j) Then Return False
        Next
        Return True
    End Function

    Private Sub Xie写文件(ByVal wenjian As String, ByVal shuju() As Byte, ByVal chang As Integer, ByVal fname As String, ByVal zong As Integer, ByVal zongchang As Integer)
        Dim dang As Integer = 0
        Dim kuai As Integer
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(wenjian))
        Using fs As New IO.FileStream(wenjian, IO.FileMode.Create, IO.FileAccess.Write)
            Do While dang < chang
                kuai = Math.Min(8192, chang - dang)
                fs.Write(shuju, dang, kuai)
                dang = dang + kuai
                RaiseEvent JD进度(fname, zong, zongchang, dang, chang)
            Loop
        End Using
    End Sub
End Class
