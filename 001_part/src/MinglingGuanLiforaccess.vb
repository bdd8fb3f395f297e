' Keeps a tree of commands in an Access table named mingling, and converts tables to and from
' files. MinglingGuanLiforaccess holds one OLE DB connection that each method opens when needed
' and closes again. getDatatab runs the queries; del and save check the coding rules through
' b_bmkj before changing rows, then mirror the change in the tree held by b_tkj; showTree rebuilds
' a TreeView for one group. zhuanghuan reads a table from an .mdb file or a delimited text file
' the user picks, and writes a DataTable in the text format that TextToDatatab parses back.
Imports gl
Imports TextSet
Public Class MinglingGuanLiforaccess
    '处理数据库用的类
    Public p数据库无法打开 As Boolean = False
    Private b_conn As System.Data.OleDb.OleDbConnection
    Public b_tkj As New gl.KongJian '树空间
    Private b_bmkj As New gl.BianMaGuiZeJianCha '编码空间

    Private bML As String
    ''' <summary>
    ''' Opens and closes data.mdb in the given folder once with the Jet 4.0 provider as a test, and
    ''' any failure falls through to OpenDate, which retries with ACE 12.0; the connection is left
    ''' closed either way.
    ''' </summary>
    Sub New(ByVal lujing As String)

        Try
            b_conn = New System.Data.OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lujing & "\data.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;")

            b_conn.Open()
            b_conn.Close()
        Catch ex As Exception
            OpenDate(lujing)
        End Try


    End Sub
    Private Sub OpenDate(ByVal lujing As String)
        Try
            b_conn = New System.Data.OleDb.OleDbConnection("provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & lujing & "\data.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;")
            b_conn.Open()
            b_conn.Close()
        Catch ex As Exception
            ' Err.Description still holds the error from the failed Open, so it is shown after the
            ' message.
            MsgBox("打开数据库出错 。 有可能与64位操作系统有关，将不显示命令树，但可以在右方击点""我的报表""进行操作报表。" & Err.Description, MsgBoxStyle.Exclamation, "提示")
            p数据库无法打开 = True
        End Try
    End Sub
    Public Enum AddorEdit
        a增加
        e修改
    End Enum

    ''' <summary>
    ''' Only a number at the last level of its group may be deleted, and the check runs over the
    ''' rows of that group alone, so the same number in another group is not considered.
    ''' </summary>
    Public Function del(ByVal bh As String, ByVal zhu As String) As String
        If bh <> "" Then
            Dim Bd As New System.Data.DataTable
            Bd = getDatatab("select * from mingling where zhu='" & Replace(zhu, "'", "''") & "'")

            If b_bmkj.MoJi(bh, Bd, "bianhao", "2,2,2,2") = False Then
                Return "要删除的编号不是末级！"
            End If

            ' getDatatab closes the connection before returning, so it has to be reopened before
            ' the delete command runs.
            If b_conn.State <> ConnectionState.Open Then b_conn.Open()
            Dim ad As New System.Data.OleDb.OleDbDataAdapter
            ad.DeleteCommand = New System.Data.OleDb.OleDbCommand("delete from mingling where bianhao='" & Replace(bh, "'", "''") & "' and zhu='" & Replace(zhu, "'", "''") & "'", b_conn)
            ad.DeleteCommand.ExecuteNonQuery()
            ' The node is found by its number text, and the tree changes only after the row delete
            ' returned; an exception from ExecuteNonQuery skips both the tree update and the
            ' Close.
            b_tkj.TreeDel(b_tkj.forBianhaoGetNodText(bh))
            b_conn.Close()

        End If
    End Function
    ''' <summary>
    ''' Validates the input, then inserts or updates one mingling row and mirrors it in the tree;
    ''' returns "" on success and a message text otherwise. The help argument is stored in the
    ''' shuming column and the shuming argument in beishu.
    ''' </summary>
    Public Function save(ByVal bh位置编号 As String, ByVal name As String, ByVal zhu组 As String, ByVal 执行bianhao As String, ByVal help As String, ByVal shuming As String, _
                         ByVal quanxian As String, ByVal ml As AddorEdit, ByVal ztquanxian As String) As String
        save = ""
        If bh位置编号 <> "" And name <> "" And zhu组 <> "" Then   '参数为空，则不保存
            Dim d As New System.Data.DataTable
            If b_conn.State <> ConnectionState.Open Then b_conn.Open()

            If ml = AddorEdit.a增加 Then  '如果增加
                d = getDatatab("select * from mingling where  zhu='" & Replace(zhu组, "'", "''") & "'")
                ' DaiMaJianCe checks the number and name against every row of the group, with "增"
                ' marking an add; a non-empty result is the error text, which is why the call is
                ' repeated to return it.
                If b_bmkj.DaiMaJianCe(d, "bianhao", "name", bh位置编号, name, "2,2,2,2", "增") <> "" Then Return b_bmkj.DaiMaJianCe(d, "bianhao", "name", bh位置编号, name, "2,2,2,2", "增")
            Else
                d = getDatatab("select * from mingling where  zhu='" & Replace(zhu组, "'", "''") & "'")
                If b_bmkj.DaiMaJianCe(d, "bianhao", "name", bh位置编号, name, "2,2,2,2", "") <> "" Then Return b_bmkj.DaiMaJianCe(d, "bianhao", "name", bh位置编号, name, "2,2,2,2", "")
            End If

            ' The table is emptied and refilled with only the row matching both number and group,
            ' so the adapter and command builder work on that single row.
            d.Clear()

            Dim ad As New System.Data.OleDb.OleDbDataAdapter("select * from mingling where bianhao='" & Replace(bh位置编号, "'", "''") & "' and zhu='" & Replace(zhu组, "'", "''") & "'", b_conn)
            ' The command builder derives the insert and update commands from the select above,
            ' and ad.Update relies on them.
            Dim a As New System.Data.OleDb.OleDbCommandBuilder
            a.DataAdapter = ad
            ad.Fill(d)

            If b_bmkj.jiance规则检查(bh位置编号, "2,2,2,2") = False Then
                Return "编号规则出错！"
            End If

            Dim r As DataRow
            If ml = AddorEdit.a增加 Then  '如果是增加
                ' A row already matching this number in the group blocks the add.
                If d.Rows.Count > 0 Then
                    Return "指定的组中己有此编号！" & bh位置编号
                End If


                r = d.NewRow
                r.Item("bianhao") = bh位置编号
                r.Item("name") = name
                r.Item("zhu") = zhu组
                r.Item("zhixingbianhao") = 执行bianhao
                r.Item("shuming") = help
                r.Item("beishu") = shuming
                r.Item("quanxian") = quanxian
                r.Item("zhangtaoquanxian") = ztquanxian
                d.Rows.Add(r)
                ad.Update(d)

                ' SuoZaiJi gives the level of the new number, and one less is the parent level.
                ' Example: a number at level 3 gives a1 = 2, so the node goes under the node of
                ' the level-2 code GetZhiDingWei returns; at level 1, a1 = 0 and the node is added
                ' at the root.
                Dim a1 As Integer = b_bmkj.SuoZaiJi(bh位置编号, "2,2,2,2") - 1
                If a1 > 0 Then
                    b_tkj.TreeAdd(b_tkj.forBianhaoGetNodText(b_bmkj.GetZhiDingWei(bh位置编号, "2,2,2,2", b_bmkj.SuoZaiJi(bh位置编号, "2,2,2,2") - 1)), bh位置编号 & " " & name, "")
                Else
                    b_tkj.TreeAdd("", bh位置编号 & " " & name, "")
                End If
            Else '即修改
                ' The row is looked up by number and group, so an edit cannot move it to another
                ' number or group; those two columns are rewritten with the same values.
                If d.Rows.Count = 0 Then
                    Return "要修改的编号已不存在！" & bh位置编号
                End If

                d.Rows(0)("bianhao") = bh位置编号
                d.Rows(0)("name") = name
                d.Rows(0)("zhu") = zhu组
                d.Rows(0)("zhixingbianhao") = 执行bianhao
                d.Rows(0)("shuming") = help
                d.Rows(0)("beishu") = shuming
                d.Rows(0)("quanxian") = quanxian
                d.Rows(0)("zhangtaoquanxian") = ztquanxian
                ad.Update(d)
                ' The tree label includes the execution number only when one was given, in the
                ' same name-then-zhixingbianhao order that showTree displays.
                If 执行bianhao <> "" Then
                    b_tkj.TreeEdit(b_tkj.forBianhaoGetNodText(bh位置编号), bh位置编号 & " " & name & " " & 执行bianhao, False, "")
                Else
                    b_tkj.TreeEdit(b_tkj.forBianhaoGetNodText(bh位置编号), bh位置编号 & " " & name, False, "")
                End If
            End If
            b_conn.Close()
        Else
            Return "编号,名称,组 不可以为空"
        End If
    End Function

    ''' <summary>
    ''' Clears the view and rebuilds it from the group's rows sorted by number, showing name and
    ''' zhixingbianhao.
    ''' </summary>
    Public Sub showTree(ByVal T As TreeView, ByVal zhu As String)
        Dim d As New System.Data.DataTable
        d = getDatatab("select * from mingling where zhu='" & Replace(zhu, "'", "''") & "' order by bianhao ")

        '添加在树中显示字段
        T.Nodes.Clear()
        b_bmkj.bianmatotree(T, d, "bianhao", "name,zhixingbianhao", "2,2,2,2", 4, "")
    End Sub

    ''' <summary>
    ''' Fills a new DataSet table named "b" and closes the connection again, so callers get a
    ''' disconnected table; an exception from Fill leaves the connection open.
    ''' </summary>
    Public Function getDatatab(ByVal sql As String) As System.Data.DataTable

        Dim Da As New System.Data.DataSet
        If b_conn.State <> ConnectionState.Open Then b_conn.Open()
        Dim S As New System.Data.OleDb.OleDbDataAdapter(sql, b_conn)
        Dim A As New System.Data.OleDb.OleDbCommandBuilder
        A.DataAdapter = S
        S.Fill(Da, "b")
        b_conn.Close()
        Return Da.Tables("b")
    End Function
End Class
''' <summary>
''' 命令行与正式程节间的相互转换
''' </summary>
Public Class zhuanghuan

    ''' <summary>
    ''' Built with the same two separators DataTabToText writes between entries and inside an entry,
    ''' so files written there parse here.
    ''' </summary>
    Dim Bxml As New XMLfast类似("", "[|<|>##|:]", "[}<>|];^]")
    Dim bOpenFile As New OpenFileDialog
    Dim bsaveFile As New SaveFileDialog
    Dim AccConn As System.Data.OleDb.OleDbConnection
    Dim bTs As New TextSet.TextSet

    ''' <summary>
    ''' Lets the user pick a file and returns its contents as a DataTable; the table name, password
    ''' and where clause apply only to .mdb files.
    ''' </summary>
    Public Function OpenFile(ByVal dataTabName As String, Optional ByVal MiMa As String = "", Optional ByVal sqlWhere As String = "") As DataTable
        bOpenFile.FileName = ""
        bOpenFile.DefaultExt = ".mdb"
        bOpenFile.Filter = "数据库文件|*.mdb|文本文件|*.txt|集团管控专用文件|*.JTGK"
        If bOpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If bOpenFile.FileName <> "" Then
                ' The comparison ignores case, and every other extension is read as the text
                ' format. Cancelling returns Nothing.
                If String.Equals(System.IO.Path.GetExtension(bOpenFile.FileName), ".mdb", StringComparison.OrdinalIgnoreCase) Then
                    Return accessToDatatab(bOpenFile.FileName, MiMa, dataTabName, sqlWhere)
                Else
                    Return TextToDatatab(bOpenFile.FileName)
                End If
            Else
                Exit Function
            End If
        Else
            Exit Function
        End If

    End Function

    Private Function accessToDatatab(ByVal LuJing As String, ByVal MiMa As String, ByVal TabName As String, Optional ByVal sqlWhere As String = "") As System.Data.DataTable

        Try
            Dim Btab As New DataTable

            AccConn = New System.Data.OleDb.OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LuJing & ";Jet OLEDB:Database Password=" & MiMa & ";")

            AccConn.Open() '打开
            Dim ad As New System.Data.OleDb.OleDbDataAdapter("", AccConn)
            ' sqlWhere is appended verbatim after "where", so it must be a complete SQL condition.
            If sqlWhere = "" Then
                ad.SelectCommand.CommandText = "select * from " & TabName & ""
            Else
                ad.SelectCommand.CommandText = "select * from " & TabName & " where " & sqlWhere
            End If


            Dim a As New System.Data.OleDb.OleDbCommandBuilder
            a.DataAdapter = ad
            ad.Fill(Btab)
            AccConn.Close()
            AccConn.Dispose()
            Return Btab
        Catch ex As Exception
            If AccConn IsNot Nothing Then AccConn.Dispose()
            MsgBox("打开数据库出错 。 " & Err.Description, MsgBoxStyle.Exclamation, "提示")
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns a message for a missing or empty table; otherwise asks for a save path and writes
    ''' the table there.
    ''' </summary>
    Public Function DataTabToText(ByVal Btab As System.Data.DataTable) As String
        If Btab Is Nothing Then
            Return "没有要保存的内容"
        End If
        If Btab.Rows.Count = 0 Then
            Return "没有要保存的数据,数据行为0"
        End If


        bsaveFile.DefaultExt = ".JTGK"
        bsaveFile.Filter = "文本文件|*.txt|集团管控专用文件|*.JTGK"
        If bsaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Br As String = ""
            Dim a, b As Integer

            ' The header has one entry per column, tagged top_shujuleixing, holding the column
            ' name and its type name, such as System.String.
            For a = 0 To Btab.Columns.Count - 1
                If Br = "" Then
                    Br = "top_shujuleixing[}<>|];^]" & Trim(Btab.Columns(a).ColumnName) & "[}<>|];^]" & Trim(Btab.Columns(a).DataType.ToString)
                Else
                    Br = Br & "[|<|>##|:]" & "top_shujuleixing[}<>|];^]" & Trim(Btab.Columns(a).ColumnName) & "[}<>|];^]" & Trim(Btab.Columns(a).DataType.ToString)
                End If
            Next

            ' Each cell becomes its own entry whose id is the 0-based row index. Example: 2
            ' columns and 3 rows give 2 header entries, then 6 cell entries with ids 0,0,1,1,2,2.
            ' Null values are written as empty text.
            For b = 0 To Btab.Rows.Count - 1
                For a = 0 To Btab.Columns.Count - 1
                    If Br <> "" Then Br = Br & "[|<|>##|:]"
                    Br = Br & Trim(b.ToString) & "[}<>|];^]" & Trim(Btab.Columns(a).ColumnName) & "[}<>|];^]" & Trim(Btab.Rows(b)(a).ToString)
                Next

            Next


            '保存到本地
            If Dir(bsaveFile.FileName, FileAttribute.Directory) = "" Then
                Dim fs As System.IO.FileStream = System.IO.File.Create(bsaveFile.FileName)
                fs.Close()
                fs.Dispose()

            End If

            ' The whole content goes out as a single line.
            Dim oFs As New System.IO.StreamWriter(bsaveFile.FileName, False)
            oFs.WriteLine(Br)
            oFs.Close()
            oFs.Dispose()

        End If

    End Function

    Private Function TextToDatatab(ByVal path As String) As System.Data.DataTable
        If path = "" Then
            Exit Function
        End If


        Dim AlltxtR As String = "" '读全文 
        ' A path that does not exist returns Nothing.
        If Dir(path, FileAttribute.Directory) = "" Then
            Exit Function
        End If
        Dim oFs As New System.IO.StreamReader(path)
        Dim aR As String = "" '中间变量 读的一行
        ' 读到的一行，添加到全文
        Do Until aR Is Nothing
            aR = oFs.ReadLine()
            If Not aR Is Nothing Then AlltxtR = AlltxtR & aR
        Loop

        oFs.Close()
        oFs.Dispose()
        If AlltxtR = "" Then Exit Function
        Bxml.GText = AlltxtR

        ' Collects the column names from the header entries; ZuShu counts them and QuShu picks the
        ' i-th, used 1-based in the loop below.
        Dim set属性名 As String = Bxml.Intsforid所有属性名("top_shujuleixing")
        Dim 列数 As Integer = bTs.ZuShu(set属性名)

        Dim B As New System.Data.DataTable
        Dim i, a, c As Integer

        For i = 1 To 列数
            ' The stored type name is resolved with Type.GetType, which finds core types such as
            ' System.Int32 by full name.
            B.Columns.Add(bTs.QuShu(set属性名, i), System.Type.GetType(Bxml.SetOrGet属性("top_shujuleixing", bTs.QuShu(set属性名, i), True)))
        Next

        ' Rows are read for ids "0" up to a-1, the 0-based row indexes DataTabToText writes.
        a = Bxml.CountId - 1
        Dim wz As String
        For i = 1 To a
            Dim r As System.Data.DataRow = B.NewRow

            wz = ""
            For c = 0 To B.Columns.Count - 1
                wz = Bxml.SetOrGet属性(Trim(Str(i - 1)), B.Columns(c).ColumnName, True)
                ' An empty value leaves the cell DBNull, so both nulls and empty strings come back
                ' as DBNull; other text is converted to the column type on assignment.
                If wz <> "" Then
                    r(c) = wz
                End If
            Next
            B.Rows.Add(r)
        Next


        Return B

    End Function

End Class
