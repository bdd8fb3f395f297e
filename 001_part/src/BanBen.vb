Imports TextSet
Imports System.Data.SqlClient
''' <summary>
''' Stores update files for a program and version as binary rows in updateTab, lists them in a
''' ListView and deletes them, and reads or writes the latest version number and its description
''' through lei.
''' </summary>
Public Class BanBen
    ''' <summary>
    ''' The version properties, LieBiao and Delfile all go through lei, while WFlieTodata works on
    ''' the global Conn directly.
    ''' </summary>
    Public lei As New gl.gl(False)
    Dim Wtext As New ReadAndWriteText.ReadAndWriteText
    ''' <summary>
    ''' Each Get and Set goes straight through lei under the keys 版本信息 and 最新版本, so nothing is
    ''' cached. zhi1 holds the number, and zhi2 (in BanBenShuoMing) holds the description.
    ''' </summary>
    Public Property BanBenHao() As String
        Get
            Return lei.R("版本信息", "最新版本", "zhi1")
        End Get
        Set(ByVal value As String)
            lei.W("版本信息", "最新版本", "zhi1", value)
        End Set
    End Property
    Public Property BanBenShuoMing() As String
        Get
            Return lei.R("版本信息", "最新版本", "zhi2")
        End Get
        Set(ByVal value As String)
            lei.W("版本信息", "最新版本", "zhi2", value)
        End Set
    End Property
    ''' <summary>
    ''' Upserts one file keyed by program name, version and the file name without its folder. So
    ''' C:\a\x.dll and D:\b\x.dll for the same version share one row, and the later call overwrites
    ''' it.
    ''' </summary>
    Public Sub WFlieTodata(ByVal lujing As String, ByVal UpdateLuJing As String, ByVal ShuoMing As String, ByVal RuanJianMing As String, ByVal BanBen As String)

        Using fsr As New IO.FileStream(lujing, IO.FileMode.Open, IO.FileAccess.Read)

        Dim myByte(fsr.Length - 1) As Byte
        ' The whole file is read into memory in one call. The stream stays open until End Using so
        ' its Length can still be stored as Filesize.
        fsr.Read(myByte, 0, Int(fsr.Length))
        Dim fn As String
        fn = IO.Path.GetFileName(lujing)
        Dim Dr As DataRow
        ' Conn is opened here if needed and is left open afterwards.
        If Conn.State = ConnectionState.Closed Then Conn.Open()

        Dim SqlAdp As New SqlDataAdapter("select * from  updateTab where chengxuname='" & Replace(RuanJianMing, "'", "''") & "' and banben='" & Replace(BanBen, "'", "''") & "' and filename='" & Replace(fn, "'", "''") & "'", Conn)
        ' The builder derives the INSERT and UPDATE commands that SqlAdp.Update uses from the
        ' select. Updating an existing row needs the table to expose a primary key or unique
        ' column.
        Dim SqlCb As New SqlCommandBuilder(SqlAdp)
        Dim gDataSet As New DataSet
        SqlAdp.Fill(gDataSet, "b")
        If gDataSet.Tables("b").Rows.Count = 0 Then
            Dr = gDataSet.Tables("b").NewRow
            Dr.Item("shuju") = myByte

            Dr.Item("filename") = fn
            Dr.Item("filepath") = UpdateLuJing
            Dr.Item("chengxuname") = RuanJianMing
            Dr.Item("banben") = BanBen
            Dr.Item("shuming") = ShuoMing
            Dr.Item("shijian") = G_MeTime
            Dr.Item("Filesize") = fsr.Length
            gDataSet.Tables("b").Rows.Add(Dr)
            SqlAdp.Update(gDataSet, "b")
            MsgBox("增加成功！")
        Else
            ' For an existing row every column is rewritten, including the key columns with their
            ' unchanged values.
            gDataSet.Tables("b").Rows(0).Item("shuju") = myByte

            gDataSet.Tables("b").Rows(0).Item("filename") = fn
            gDataSet.Tables("b").Rows(0).Item("filepath") = UpdateLuJing
            gDataSet.Tables("b").Rows(0).Item("chengxuname") = RuanJianMing
            gDataSet.Tables("b").Rows(0).Item("banben") = BanBen
            gDataSet.Tables("b").Rows(0).Item("shuming") = ShuoMing
            gDataSet.Tables("b").Rows(0).Item("shijian") = G_MeTime
            gDataSet.Tables("b").Rows(0).Item("Filesize") = fsr.Length
            SqlAdp.Update(gDataSet, "b")
            MsgBox("修改成功！")
        End If
        End Using

    End Sub
    Public Sub LieBiao(ByVal myListView As ListView, ByVal RuanJianMing As String, ByVal BanBen As String)

        myListView.Columns.Clear()
        myListView.View = View.Details
        myListView.Items.Clear()
        myListView.Columns.Clear()
        myListView.Columns.Add("文件名", 70, HorizontalAlignment.Center)
        myListView.Columns.Add("路径", 150, HorizontalAlignment.Center)
        myListView.Columns.Add("大小", 50, HorizontalAlignment.Center)
        myListView.Columns.Add("说明", 100, HorizontalAlignment.Center)
        myListView.Columns.Add("时间", 80, HorizontalAlignment.Center)
        Dim ds As New DataSet
        Dim newTime As Date
        lei.GetDataSet(ds, "select filepath,filename,chengxuname,banben,shuming,shijian,Filesize from updateTab where chengxuname='" & Replace(RuanJianMing, "'", "''") & "' and banben='" & Replace(BanBen, "'", "''") & "'", "b")
        If ds.Tables("b").Rows.Count > 0 Then
            For I As Integer = 0 To ds.Tables("b").Rows.Count - 1
                newTime = ds.Tables("b").Rows(I).Item("shijian")
                myListView.Items.Add(ds.Tables("b").Rows(I).Item("filename"))
                myListView.Items(I).SubItems.Add(ds.Tables("b").Rows(I).Item("filepath"))
                myListView.Items(I).SubItems.Add(ds.Tables("b").Rows(I).Item("Filesize"))
                ' shuming goes through ToString, so a NULL description shows as an empty cell.
                myListView.Items(I).SubItems.Add(ds.Tables("b").Rows(I).Item("shuming").ToString)
                myListView.Items(I).SubItems.Add(newTime)

            Next
        End If


    End Sub
    Public Sub Delfile(ByVal RuanJianMing As String, ByVal BanBen As String, ByVal filename As String)

        ' Removes every row for the given program, version and file name, with quotes doubled as
        ' in the other queries.
        lei.SQLdel("delete updateTab where chengxuname='" & Replace(RuanJianMing, "'", "''") & "' and banben='" & Replace(BanBen, "'", "''") & "' and filename='" & Replace(filename, "'", "''") & "'")

    End Sub
End Class
