''' <summary>
''' Stores files as byte blobs in the easyFileSave table keyed by a bid string, writes them back to
''' disk, deletes them, and formats byte counts for display. saveAddOrEditFile reads a whole file
''' from a path, then either inserts a new row under a generated bid or overwrites the row with the
''' given bid. It records the bid it used in Gbid刚保存的文件bid号. UpdateFile loads the single row for a
''' bid and writes its dat bytes to a path. saveAddOrEditFile and UpdateFile return an error
''' message, or an empty string when they finish.
''' </summary>
Public Class easyFileSave
    ''' <summary>
    ''' Set only after myda.Update runs, so a caller that added a file with an empty bid reads the
    ''' generated bid here; any early error return leaves the previous value in place.
    ''' </summary>
    Public Gbid刚保存的文件bid号 As String = ""
    Private gllei As New gl(True)
    ''' <summary>
    ''' An empty bid means add and a non-empty bid means edit. The last flag matters only on edit:
    ''' when False, an empty zt or zhuti clears that column to DBNull; when True, both columns keep
    ''' their stored values.
    ''' </summary>
    Public Function saveAddOrEditFile(ByVal Path As String, Optional bid As String = "", Optional shuoming As String = "", Optional zt As String = "", Optional zhuti As String = "", Optional ztAndzhuti账套主体不修改 As Boolean = True) As String
        Dim f As IO.FileStream  '定义一个临时的文件流
        Dim strErr As String = ""
        If Trim(Path) = "" Then     '判断是否为null或空字符串
            strErr = "文件的路径不可以为空"

        Else
            Dim stfile As String
            Try
                stfile = IO.Path.GetFileName(Path)   '得到文件名
            Catch ex As Exception
                strErr = "出错：" + Err.Description
                Return strErr
            End Try

            Try
                f = New IO.FileStream(Path, IO.FileMode.Open, IO.FileAccess.Read)
            Catch ex As Exception
                strErr = "出错 " + Err.Description
                Return strErr
            End Try

            ' The stream is already open at this point, so it is closed before returning. Len
            ' counts characters, so 50 Chinese characters still pass.
            If Len(shuoming) > 50 Then
                strErr = "说明不可超50字"
                f.Close()
                Return strErr
            End If

            Dim filelen As Long '文件的大小
            filelen = f.Length  '文件的大小
            Dim readdata() As Byte  '用来读取文件数据的byte数组
            ' The upper bound is length minus one, so a 1000-byte file gives indices 0 to 999.
            ReDim readdata(filelen - 1)
            f.Read(readdata, 0, Int(filelen))   '读取文件到byte数组里
            f.Close()

            Dim thebid As String
            If bid = "" Then
                ' A fresh random bid is not guaranteed unique; the query below detects a clash.
                thebid = gllei.ts.GetRnd生成随机字符(Date.Now, 6, "0", "")
            Else
                thebid = bid
            End If
            Dim sql As String = "select top 2 * from easyFileSave where bid=@bid"
            Dim myda As New SqlClient.SqlDataAdapter(sql, Conn)
            myda.SelectCommand.Parameters.AddWithValue("@bid", thebid)
            ' The builder derives insert and update commands from the select, which lets
            ' myda.Update write the added or changed row back.
            Dim mycm As New SqlClient.SqlCommandBuilder(myda)
            Dim mydt As New DataTable
            myda.Fill(mydt)
            ' Adding with a bid that already exists fails, and editing a bid with no row fails.
            If bid <> "" Then
                If mydt.Rows.Count = 0 Then
                    strErr = "要修改的文件不存在。"
                    Return strErr
                End If
            Else
                If mydt.Rows.Count > 0 Then
                    strErr = "增加文件失败，bid号重复，太巧合了，请再执行一次增加"
                    Return strErr
                End If
            End If
            If bid = "" Then
                Dim mymyr As DataRow
                mymyr = mydt.NewRow     '以上得到一个新行
                mymyr("bid") = thebid
                If zt <> "" Then
                    mymyr("zhangtao") = zt
                End If
                If zhuti <> "" Then
                    mymyr("zhuti") = zhuti
                End If
                mymyr("dat") = readdata
                mymyr("filename") = stfile
                mymyr("savetime") = Date.Now
                If shuoming <> "" Then
                    mymyr("Beizhu") = shuoming
                End If
                ' Stored as the text of the byte count, e.g. "2048".
                mymyr("daxiao") = Trim(filelen.ToString)
                mydt.Rows.Add(mymyr)
            Else
                If ztAndzhuti账套主体不修改 = False Then
                    If zt <> "" Then
                        mydt.Rows(0)("zhangtao") = zt
                    Else
                        mydt.Rows(0)("zhangtao") = DBNull.Value
                    End If
                    If zhuti <> "" Then
                        mydt.Rows(0)("zhuti") = zhuti
                    Else
                        mydt.Rows(0)("zhuti") = DBNull.Value
                    End If
                End If

                ' On edit, the first returned row is overwritten.
                mydt.Rows(0)("dat") = readdata
                mydt.Rows(0)("filename") = stfile
                mydt.Rows(0)("savetime") = Date.Now
                If shuoming <> "" Then
                    mydt.Rows(0)("Beizhu") = shuoming
                Else
                    mydt.Rows(0)("Beizhu") = DBNull.Value
                End If
                mydt.Rows(0)("daxiao") = Trim(filelen.ToString)
            End If
            myda.Update(mydt)
            Conn.Close()
            Gbid刚保存的文件bid号 = thebid
        End If
        Return strErr
    End Function

    Public Function UpdateFile(ByVal bid As String, ByVal savePath As String) As String
        Dim strErr As String = ""
        If bid = "" Or savePath = "" Then
            strErr = "bid或保存路径不可以为空"
            Return strErr
        End If
        Dim mydt As New DataTable

        ' Quotes are doubled, so a bid of a'b becomes a''b inside the SQL literal.
        mydt = gllei.GetDataTable("select  * from easyFileSave where bid='" + bid.Replace("'", "''") + "'")
        If mydt.Rows.Count = 0 Then
            strErr = "要保存的文件不存在于数据库中"
            Return strErr
        End If
        ' Exactly one row must match before anything is written to disk.
        If mydt.Rows.Count > 1 Then
            strErr = "要保存的文件在数据库中有多个，出现错误，请联系管理员。"
            Return strErr
        End If

        ' A last segment without a dot is treated as a folder and the stored filename is appended,
        ' e.g. C:\out plus report.xlsx gives C:\out\report.xlsx.
        If InStr(IO.Path.GetFileName(savePath), ".") = 0 Then
            savePath = savePath + "\" + mydt.Rows(0)("filename").ToString
        End If
        Dim f As IO.FileStream    '定义一个临时的文件流
        Try
            f = New IO.FileStream(savePath, IO.FileMode.Create)  '设为create模式，可以直接创新文件，不用先用help函数判断文件是否存在
        Catch ex As Exception
            strErr = "创新文件出错：" + Err.Description
            Return strErr
        End Try

        ' This assumes dat holds a byte array.
        Dim mybyte() As Byte = mydt.Rows(0)("dat") '把附件内容保存到byte数组里
        f.Write(mybyte, 0, Int(mybyte.Length)) '创新文件,并把数组里的值写入文件流
        f.Close()
        Return strErr
    End Function
    Public Function DelFile(ByVal bid As String) As String
        If bid = "" Then
            Return "没有指定要删除的文件id号."
        End If
        ' Quoting works as in UpdateFile, and the number of deleted rows is not reported.
        gllei.SQLdel("delete easyFileSave where bid='" + bid.Replace("'", "''") + "'")
    End Function

    ''' <summary>
    ''' 返回文件大小的描述。小于1024字节以字节为计量单位，不小于1024字节则为KB单位,不小于1024*1024字节则为MB单位
    ''' </summary>
    Public Function Get大小属性(zj字节大小 As Long) As String
        If zj字节大小 < 1024 Then
            Return zj字节大小.ToString + "字节"
        ElseIf zj字节大小 >= 1024 And zj字节大小 < 1048576 Then
            ' Int truncates, so 1536 bytes gives 1.5, which becomes "1KB".
            Dim zjKB As Double = Int(zj字节大小 / 1024)
            Return zjKB.ToString + "KB"
        ElseIf zj字节大小 >= 1048576 Then
            ' An exact multiple gives whole megabytes, e.g. 2097152 gives "2MB". Other values
            ' round to two decimals, e.g. 1572864 gives "1.5MB".
            If zj字节大小 Mod 1048576 = 0 Then
                Dim zj As Double = Int(zj字节大小 / 1024 / 1024)
                Return zj.ToString + "MB"
            Else
                Dim zj As Double = Math.Round(zj字节大小 / 1024 / 1024, 2)
                Return zj.ToString + "MB"
            End If


        End If
    End Function
End Class
