' Stores files as binary rows in the filesave table, scoped by account set, subject, year,
' category, system and month fixed at construction. Most methods build a WHERE clause from the
' non-empty scope fields, each value escaped by SqlText, then query through gllei or through a
' SqlDataAdapter on Conn whose SqlCommandBuilder writes edited rows back. AddFile reads a disk
' file into bytes and inserts it after duplicate and size checks, and DownLoad下载 writes stored
' bytes back to disk. The edit and delete methods rename, move or remove rows within the same
' scope, and events report progress around reads and writes.
Imports system.data.sqlClient
Imports System.IO

Public Class FileSet文件控制
    ''' <summary>
    ''' Scope fields set once by the constructor; every query below filters on those that are
    ''' non-empty.
    ''' </summary>
    Public _accountSet, nian, _category, xitong, _month, zhuti As String
    Dim gllei As New gl(True)
    ''' <summary>
    ''' Byte limits for one file and for the whole scope; a value of zero or less turns the matching
    ''' check in AddFile off.
    ''' </summary>
    Public Max文件上限, Max系统上限 As Long

    ''' <summary>
    ''' Raised by AddFile after the disk file has been read into memory and before the database is
    ''' touched.
    ''' </summary>
    Public Event w写入前打开文件(ByVal name As String, filename真文件名 As String)

    ''' <summary>
    ''' Raised by AddFile only after da.Update has inserted the row.
    ''' </summary>
    Public Event w写入数据库成功(ByVal name As String, filename真文件名 As String)

    ''' <summary>
    ''' Raised once by DownLoad下载 before any file is written; count总数 is the number of matching
    ''' rows.
    ''' </summary>
    Public Event ReadEnd读完数据库(ByVal name As String, filename真文件名 As String, count总数 As Integer)
    '写入文件完成
    Public Event WrithEnd写入文件完成(ByVal name As String, path实际路径 As String, row第几个 As Integer)


    ''' <summary>
    ''' Category and system are needed by the insert, edit and delete methods, but a missing one
    ''' only shows a message box and the object is still built.
    ''' </summary>
    Public Sub New(ByVal zt账套 As String, ByVal zhuti主体 As String, ByVal nian年 As String, ByVal lei类 As String, ByVal xi系统 As String, ByVal yue月 As String)
        _accountSet = zt账套
        zhuti = zhuti主体
        nian = nian年
        _category = lei类
        xitong = xi系统
        _month = yue月
        If _category = "" Then MsgBox("没有指定类")
        If xitong = "" Then MsgBox("没有指定系统")
    End Sub

    ''' <summary>
    ''' Unlike the other queries, account set and subject come from the arguments, not the fields,
    ''' so a caller can count another account's files; the rest of the filter uses the scope fields.
    ''' With bzt账套 "A", category "L" and system "S", the clause becomes zhangtao='A' and Lei='L' and
    ''' xitong='S'.
    ''' </summary>
    Public Function GetCount(Optional ByVal bzt账套 As String = "", Optional ByVal bzhuti主体 As String = "", Optional ByVal name As String = "") As Integer
        Dim a As String = ""
        If bzt账套 <> "" Then a = "zhangtao='" & SqlText(bzt账套) & "' "
        If bzhuti主体 <> "" Then
            If a = "" Then
                a = "  Zztid='" & SqlText(bzhuti主体) & "' "
            Else
                a = a & "and Zztid='" & SqlText(bzhuti主体) & "' "
            End If
        End If
        If _category <> "" Then
            If a <> "" Then a = a & " and "
            a = a & " Lei='" & SqlText(_category) & "'"
        End If
        If xitong <> "" Then
            If a <> "" Then a = a & " and "
            a = a & "  xitong='" & SqlText(xitong) & "'"
        End If
        If name <> "" Then
            If a <> "" Then a = a & " and "
            a = a & "  name='" & SqlText(name) & "'"
        End If
        If nian <> "" Then
            If a <> "" Then a = a & " and "
            a = a & "  nian='" & SqlText(nian) & "'"
        End If
        If _month <> "" Then
            If a <> "" Then a = a & " and "
            a = a & "  yue='" & SqlText(_month) & "'"
        End If
        Dim tab As New DataTable
        ' An empty clause would leave a bare WHERE, so the unfiltered query counts every row in
        ' the table.
        If a <> "" Then
            tab = gllei.GetDataTable("select id from filesave where " & a)
        Else
            tab = gllei.GetDataTable("select id from filesave ")
        End If

        Return tab.Rows.Count
    End Function
    ''' <summary>
    ''' Integer division for KB, two decimals for MB unless exact: 1536 gives "1KB", 2097152 gives
    ''' "2MB", 1572864 gives "1.5MB".
    ''' </summary>
    Public Function Get大小属性(ByVal zj字节大小 As Long) As String
        If zj字节大小 < 1024 Then
            Get大小属性 = zj字节大小.ToString & "字节"
        ElseIf zj字节大小 >= 1024 And zj字节大小 < 1048576 Then
            Get大小属性 = Int(zj字节大小 / 1024).ToString & "KB"
        ElseIf zj字节大小 >= 1048576 Then
            If zj字节大小 Mod 1048576 = 0 Then
                Get大小属性 = Int(zj字节大小 / 1048576).ToString & "MB"
            Else
                Get大小属性 = Math.Round(zj字节大小 / 1048576, 2).ToString & "MB"
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' Checks run in this order: path, description length, file open, per-file limit, duplicate
    ''' name in scope, scope-wide limit; the first failure returns its message and nothing is
    ''' written.
    ''' </summary>
    Public Function AddFile(ByVal name As String, ByVal Path As String, Optional ByVal shuoming As String = "", Optional ByVal banben As String = "", Optional ByVal path绝对路径 As Boolean = False) As String
        If Path = "" Then Return "没有指定文件路径！"
        Dim dt文件名 As String
        Try
            dt文件名 = System.IO.Path.GetFileName(Path)
        Catch ex As Exception
            Return "出错：" & Err.Description
        End Try

        ' With no display name given, the bare file name from the path is used, so C:\a\b.txt is
        ' stored as b.txt.
        If name = "" Then name = dt文件名
        If shuoming.Length > 250 Then Return "说明不可以超250字符！"
        Dim fs As FileStream
        Try
            fs = New FileStream(Path, FileMode.Open, IO.FileAccess.Read)
        Catch ex As Exception
            Return "出错 " & Err.Description
        End Try

        Dim dtcd As Long 'dt的长度
        dtcd = fs.Length
        ' Only the per-file limit is tested before reading, so an oversized file is never loaded
        ' into memory.
        If Max文件上限 > 0 Then
            If dtcd > Max文件上限 Then
                fs.Close()
                Return "当前文件大小为 " & Get大小属性(dtcd) & " ，" & "系统设置单个上传的文件不可以大于 " & Get大小属性(Max文件上限) & "，保存失败。"
            End If
        End If

        ' Upper bound dtcd - 1 gives exactly dtcd bytes; a zero-length file yields an empty array.
        Dim by(dtcd - 1) As Byte  'dt的二进制值
        fs.Read(by, 0, Int(dtcd))
        fs.Close()
        RaiseEvent w写入前打开文件(name, dt文件名)
        ' Selecting the matching rows both tests for a duplicate and gives the adapter a schema,
        ' so NewRow and the builder's insert command fit the table.
        Dim str As String = "select * from filesave where "
        Dim str条件 As String = ""
        If _accountSet <> "" Then str条件 = " zhangtao='" & SqlText(_accountSet) & "' "
        If zhuti <> "" Then
            If str条件 = "" Then
                str条件 = " Zztid='" & SqlText(zhuti) & "' "
            Else
                str条件 = str条件 & " and  Zztid='" & SqlText(zhuti) & "' "
            End If
        End If
        If str条件 = "" Then
            str条件 = " lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' and Name='" & SqlText(name) & "' "
        Else
            str条件 = str条件 & " and lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' and Name='" & SqlText(name) & "' "
        End If
        If nian <> "" Then str条件 = str条件 & " and nian='" & SqlText(nian) & "' "
        If _month <> "" Then str条件 = str条件 & " and yue='" & SqlText(_month) & "' "
        str = str & str条件
        Dim da As New SqlDataAdapter(str, Conn)
        Dim dr As New SqlCommandBuilder(da)
        Dim dt表 As New DataTable

        ' The adapter needs an open connection here, so a closed Conn is reopened before filling.
        If Conn.State = ConnectionState.Closed Then Conn.Open() '防止网络断开
        da.Fill(dt表)
        If dt表.Rows.Count > 0 Then Return "要增加的文件：""" & name & """已存在！"
        If Max系统上限 > 0 Then
            ' Sums mySize over the whole scope, not just this name: with a 10MB limit, 9MB already
            ' used and a 2MB file, 11MB exceeds the limit and the add is refused.
            Dim Limdgrs As Long = Get计算已用大小("")
            If Max系统上限 < Limdgrs + dtcd Then
                Return "当前存储单位大小加将要增加的文件大小为 " & Get大小属性(Limdgrs + dtcd) & " ，" & "系统设置文件存储单位不可以大于 " & Get大小属性(Max系统上限) & "，保存失败。"
            End If

        End If
        Dim dr行 As DataRow
        dr行 = dt表.NewRow

        If _accountSet <> "" Then dr行("Zhangtao") = _accountSet
        If zhuti <> "" Then dr行("Zztid") = zhuti
        dr行("lei") = _category
        dr行("xitong") = xitong

        If nian <> "" Then dr行("Nian") = nian
        If _month <> "" Then dr行("yue") = _month
        dr行("name") = name
        dr行("mySize") = dtcd
        dr行("mydate") = gllei.GetTime()
        ' By default only a backslash plus the file name is stored, which DownLoad下载 later uses as
        ' the write path; path绝对路径 keeps the full source path instead.
        If path绝对路径 = False Then dr行("Path") = "\" & dt文件名 Else dr行("Path") = Path
        ' The whole file content goes into bitzhi; mySize keeps the byte count used by the limit
        ' checks.
        dr行("bitzhi") = by
        dr行("ren") = gllei.gShezhi公设置.G_YongHuName
        If shuoming <> "" Then dr行("shuoming") = shuoming
        If banben <> "" Then dr行("banben") = banben
        dt表.Rows.Add(dr行)
        da.Update(dt表)
        RaiseEvent w写入数据库成功(name, dt文件名)

    End Function
    ''' <summary>
    ''' Always filters by account set, even when that field is empty; subject is not part of this
    ''' filter. When nothing matches, SUM is NULL, its text is empty and Val turns it into 0.
    ''' </summary>
    Public Function Get计算已用大小(ByVal name As String) As Long
        Dim str As String = "zhangtao='" & SqlText(_accountSet) & "' "
        If _category <> "" Then str = str & " and Lei='" & SqlText(_category) & "'"
        If xitong <> "" Then str = str & " and xitong='" & SqlText(xitong) & "'"
        If name <> "" Then str = str & " and name='" & SqlText(name) & "'"
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "'"
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "'"
        Dim t As New DataTable
        t = gllei.GetDataTable("select sum(mySize) as size from filesave  where " & str)
        Return Int(Val(t.Rows(0).Item(0).ToString))
    End Function
    ''' <summary>
    ''' Same filter as Get计算已用大小, but counts rows whose mySize is not null.
    ''' </summary>
    Public Function Get计算文件数量(ByVal name As String) As Long
        Dim str As String = "zhangtao='" & SqlText(_accountSet) & "' "
        If _category <> "" Then str = str & " and Lei='" & SqlText(_category) & "'"
        If xitong <> "" Then str = str & " and xitong='" & SqlText(xitong) & "'"
        If name <> "" Then str = str & " and name='" & SqlText(name) & "'"
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "'"
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "'"
        Dim t As New DataTable
        t = gllei.GetDataTable("select count(mySize) as size from filesave  where " & str)
        Return Int(Val(t.Rows(0).Item(0).ToString))
    End Function


    ''' <summary>
    ''' Renames one file and may move it to another system and month, keeping its content; an empty
    ''' string return means nothing needed changing.
    ''' </summary>
    Public Function edit改系统及名称月(ByVal ghxt改后系统 As String, ByVal gqname改前名称 As String, ByVal ghname As String, Optional ByVal yue改后月 As String = "", Optional ByVal shuoming As String = "") As String
        If _accountSet = "" Then Return "没有指定账套"
        If _category = "" Then Return "没有指定类"
        If xitong = "" Then Return "没有指定系统"
        If gqname改前名称 = "" Then Return "没有指定改前名称！"
        If ghname = "" Then Return "没有指定改后名称！"
        If ghxt改后系统 = "" Then Return "没有指定改后系统！"
        ' When system and name are unchanged and there is no current month, there is nothing to
        ' change. With a month, the month must also be unchanged or not given.
        If xitong = ghxt改后系统 And gqname改前名称 = ghname Then
            If _month = "" Then Return ""
            If yue改后月 = "" Or yue改后月 = _month Then Return ""
        End If
        ' With no current month the filters never include yue, so a new month could not be checked
        ' for clashes and is refused.
        If _month = "" Then
            If yue改后月 <> "" Then Return "当前月为空，不可以修改月份。"

        End If


        ' The query must match exactly one row; id is selected with the edited columns so the
        ' command builder can address that row when updating.
        Dim str As String = "select xitong,name,shuoming,id,yue from filesave where zhangtao='" & SqlText(_accountSet) & "' and lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' and name='" & SqlText(gqname改前名称) & "'"
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "' "
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "' "
        Dim da As New SqlDataAdapter(str, Conn)
        Dim dr As New SqlCommandBuilder(da)
        Dim dt表 As New DataTable

        If Conn.State = ConnectionState.Closed Then Conn.Open() '防止网络断开
        da.Fill(dt表)
        If dt表.Rows.Count = 0 Then
            Return "要修改的系统：" & xitong & "  及文件名：" & gqname改前名称 & " 月：" & _month & " 不存在。"

        End If
        If dt表.Rows.Count > 1 Then
            ' More than one match stops the function after a message box, without updating
            ' anything.
            MsgBox("系统出错，条件大于1行在 edit改系统及名称月") : Exit Function
        End If
        ' Clash check at the destination: new system and name, and, when a current month exists,
        ' the new month or else the current one. With month "03" moved to "04", the filter uses
        ' yue='04'.
        Dim str2 As String = "select yue,xitong,name,shuoming,id from filesave where zhangtao='" & SqlText(_accountSet) & "' and lei='" & SqlText(_category) & "' and xitong='" & SqlText(ghxt改后系统) & "' and name='" & SqlText(ghname) & "'"
        If nian <> "" Then str2 = str2 & " and nian='" & SqlText(nian) & "' "
        If _month <> "" Then str2 = str2 & " and yue='" & SqlText(IIf(yue改后月 <> "", yue改后月, _month)) & "' "
        Dim dt2 As New DataTable
        dt2 = gllei.GetDataTable(str2)
        If dt2.Rows.Count > 0 Then
            Return "要修改的系统：" & xitong & "  及文件名：" & gqname改前名称 & "  月：" & yue改后月 & " 已存在。"
        End If


        dt表.Rows(0).Item("Name") = ghname
        dt表.Rows(0).Item("xitong") = ghxt改后系统
        If yue改后月 <> "" Then dt表.Rows(0).Item("yue") = yue改后月
        If shuoming <> "" Then dt表.Rows(0).Item("shuoming") = shuoming

        da.Update(dt表)
    End Function
    ''' <summary>
    ''' Moves every file of the current system and month to another system and month in one UPDATE;
    ''' year and month are required because both filters use them unconditionally.
    ''' </summary>
    Public Function Edit系统及月(ByVal GaiHou改后系统 As String, ByVal GaiHou月 As String) As String
        Edit系统及月 = ""
        If _accountSet = "" Then Return "没有指定账套"
        If _category = "" Then Return "没有指定类"
        If xitong = "" Then Return "没有指定系统"
        If nian = "" Then return "年不可为空"
        If _month = "" Then Return "月不可为空"
        If GaiHou改后系统 = "" Then Return "改后系统名没有指定"
        If GaiHou月 = "" Then Return "改后月没有指定"
        If xitong = GaiHou改后系统 And _month = GaiHou月 Then Return ""

        Dim str_加查询改后系统及月 As String
        Dim dt加查询未有数据 As New DataTable
        ' Any existing file at the target system and month, for the same account, year and
        ' category, blocks the whole move rather than merging the two sets.
        str_加查询改后系统及月 = "select id from filesave where zhangtao='" & SqlText(_accountSet) & "' and nian='" & SqlText(nian) & "' and yue='" & SqlText(GaiHou月) & "' and lei='" & SqlText(_category) & "' and xitong='" & SqlText(GaiHou改后系统) & "' "
        Dim str_加的条件 As String
        str_加的条件 = " zhangtao='" & SqlText(_accountSet) & "' and nian='" & SqlText(nian) & "' and yue='" & SqlText(_month) & "' and lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' "


        dt加查询未有数据 = gllei.GetDataTable(str_加查询改后系统及月)
        If dt加查询未有数据.Rows.Count > 0 Then
            Return "改后的系统及月条件已存在！"
        Else
            gllei.UpDatadata("update filesave set xitong='" & SqlText(GaiHou改后系统) & "',yue='" & SqlText(GaiHou月) & "' where " & str_加的条件)
        End If


    End Function
    ''' <summary>
    ''' Writes each matching stored file back to disk; with no name every file in the scope is
    ''' written. Errors on single rows do not stop the loop, and the return string lists each
    ''' failure.
    ''' </summary>
    Public Function DownLoad下载(ByVal name As String, Optional ByVal SaveLujin As String = "") As String
        DownLoad下载 = ""
        Dim dt As New DataTable
        If _accountSet = "" Then Return "没有指定账套"
        If _category = "" Then Return "没有指定类"
        If xitong = "" Then Return "没有指定系统"
        Dim str As String
        str = "select Path,bitzhi,name from filesave where zhangtao='" & SqlText(_accountSet) & "' and lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' "
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "' "
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "' "
        If name <> "" Then str = str & " and name = '" & SqlText(name) & " '"

        dt = gllei.GetDataTable(str)
        If dt.Rows.Count > 0 Then
            RaiseEvent ReadEnd读完数据库(name, SaveLujin, dt.Rows.Count)


            For i As Integer = 0 To dt.Rows.Count - 1
                Dim myimg As FileStream
                Dim filename As String = ""
                Try

                    ' Without SaveLujin the stored Path is the target; with it, every matching row
                    ' goes to that one path and FileMode.Create truncates whatever was there.
                    If SaveLujin = "" Then
                        filename = dt.Rows(i).Item("path").ToString
                        myimg = New FileStream(dt.Rows(i).Item("path").ToString, FileMode.Create)
                    Else
                        filename = SaveLujin
                        myimg = New FileStream(SaveLujin, FileMode.Create)
                    End If


                    Dim myb() As Byte = dt.Rows(i).Item("bitzhi")
                    myimg.Write(myb, 0, Int(myb.Length))
                    myimg.Close()
                    ' row第几个 is 1-based, so callers can show progress against the count from
                    ' ReadEnd读完数据库.
                    RaiseEvent WrithEnd写入文件完成(dt.Rows(i).Item("Name").ToString, filename, i + 1)
                Catch ex As Exception
                    ' Failure messages are joined with gllei.ts.H回车; the first one starts the
                    ' string so it has no leading separator.
                    If DownLoad下载 = "" Then
                        DownLoad下载 = "未能对" & dt.Rows(i).Item("Name").ToString & "(" & filename & ") 进行更新；" & Err.Description
                    Else
                        DownLoad下载 = DownLoad下载 & gllei.ts.H回车 & "未能对" & dt.Rows(i).Item("Name").ToString & "(" & filename & ") 进行更新；" & Err.Description
                    End If
                End Try
            Next
        End If
    End Function
    ''' <summary>
    ''' Removes a file from disk only; filesave rows are left as they are.
    ''' </summary>
    Public Function DelPathFile删目录文件(ByVal path As String) As String
        If path <> "" Then System.IO.File.Delete(path)
    End Function

    ''' <summary>
    ''' Two modes: with no DelXiTong, delete one named file in the current system; with DelXiTong,
    ''' delete every file of that system, and a name is then refused so one call cannot mix the two.
    ''' </summary>
    Public Function DelRow删(ByVal name As String, Optional ByVal DelXiTong As String = "") As String
        If _accountSet = "" Then Return "没有指定账套"
        If _category = "" Then Return "没有指定类"

        If xitong = "" And DelXiTong = "" Then Return "没有指定系统"

        Dim str As String
        If DelXiTong = "" Then
            str = "zhangtao='" & SqlText(_accountSet) & "' and Lei='" & SqlText(_category) & "' and xitong='" & SqlText(xitong) & "' and Name='" & SqlText(name) & "'"
            If name = "" Then Return "没有指定全要删除的内容 name DelXiTong"
        Else
            If name <> "" Then Return "要删除系统时，请不要指定文件名！"
            str = "zhangtao='" & SqlText(_accountSet) & "' and Lei='" & SqlText(_category) & "' and xitong='" & SqlText(DelXiTong) & "' "

        End If

        ' Year and month narrow either mode, so a system delete with a month set removes only that
        ' month's files.
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "'"
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "'"

        gllei.SQLdel("delete filesave where " & str)

    End Function
    ''' <summary>
    ''' Same filter as Get计算已用大小, returning listing columns and id but not bitzhi, so file contents
    ''' are not loaded.
    ''' </summary>
    Public Function Gettab条件(ByVal name As String) As DataTable
        Dim str As String = "zhangtao='" & SqlText(_accountSet) & "' "
        If _category <> "" Then str = str & " and Lei='" & SqlText(_category) & "'"
        If xitong <> "" Then str = str & " and xitong='" & SqlText(xitong) & "'"
        If name <> "" Then str = str & " and name='" & SqlText(name) & "'"
        If nian <> "" Then str = str & " and nian='" & SqlText(nian) & "'"
        If _month <> "" Then str = str & " and yue='" & SqlText(_month) & "'"

        Return gllei.GetDataTable("select Zhangtao,Nian,yue,Lei,Name,xitong,mySize,mydate,Path,banben,shuoming,ren,id from filesave  where " & str)

    End Function

    '把单引号转义后再拼入 SQL 字符串
    Private Shared Function SqlText(ByVal value As String) As String
        ' Nothing is passed back unchanged; a value such as a'b becomes a''b so it stays inside
        ' its quoted SQL literal.
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

End Class
