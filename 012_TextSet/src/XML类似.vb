''' <summary>
''' Stores a delimited text in GText and treats it as a flat list of blocks, where each block splits
''' into an id, an attribute name and a value (parts 1, 2 and 3). Kuai cuts GText into blocks and SX
''' cuts a block into its parts; both splitters are built once in the constructor from the two
''' delimiter strings. The default property reads or rewrites one id/attribute pair, and every
''' change replaces GText with a freshly joined string. The other members either scan the blocks
''' into DataTables and lists or remove blocks by id.
''' </summary>
Public Class XML类似
    Public GText As String '文本
    Dim Kuai As ZhiFu任意字符分段
    Dim SX As ZhiFu任意字符分段
    Dim ts As New TextSet
    Sub New(ByVal Text As String, Optional ByVal fenge块 As String = "|<|>|#|;", Optional ByVal fenGe属性 As String = "|#>>")
        ' The text is kept exactly as given; nothing is parsed until a member asks for block
        ' counts or parts.
        GText = Text
        Kuai = New ZhiFu任意字符分段(fenge块)
        SX = New ZhiFu任意字符分段(fenGe属性)
    End Sub
    Default Public Property SetOrGet属性(ByVal id As String, ByVal shuxing属性 As String) As String '配合to方法使用
        Get
            Dim shuzhi As String = ""
            If id <> "" Then
                If GText <> "" Then
                    ' Coundfor块 is read once here, so the loop runs over the blocks present at the
                    ' start of the call.
                    Dim n As Integer = Coundfor块()
                    Dim Str As String
                    If n > 0 Then
                        For i = 1 To n
                            Str = Kuai.QuShu(GText, i)
                            If Str <> "" Then
                                ' Both the id and the attribute are compared case-insensitively,
                                ' and the first block that matches supplies the value; with no
                                ' match the result stays "".
                                If id.ToLower = SX.QuShu(Str, 1).ToLower Then
                                    If SX.QuShu(Str, 2).ToLower = shuxing属性.ToLower Then
                                        shuzhi = SX.QuShu(Str, 3)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
            Return shuzhi
        End Get
        Set(ByVal value As String)
            ' The setter rebuilds GText block by block into s, joining blocks with Kuai.gfkf and
            ' parts with SX.gfkf.
            If id <> "" And shuxing属性 <> "" Then
                Dim i As Integer
                Dim Count As Integer = Coundfor块()
                Dim fangma As Boolean = False
                Dim Str As String
                Dim X As Boolean = False
                Dim s As String = ""
                If Count > 0 Then
                    For i = 1 To Count
                        fangma = False
                        Str = Kuai.QuShu(GText, i)
                        ' Once X is set, later blocks are copied unchanged even if they match, so
                        ' only the first matching block is replaced.
                        If Str <> "" And X = False Then
                            If id.ToLower = SX.QuShu(Str, 1).ToLower Then '这里是已存在的id
                                If SX.QuShu(Str, 2).ToLower = shuxing属性.ToLower Then '存在同属性则放入
                                    If s = "" Then
                                        ' The new block is written with the id and attribute as
                                        ' passed. For example, with blocks (a, x, 1) and (b, y,
                                        ' 2), setting ("A", "x") to "5" gives (A, x, 5) followed
                                        ' by (b, y, 2).
                                        s = id & SX.gfkf & shuxing属性 & SX.gfkf & value '修改属性重新拼接
                                    Else
                                        s = s & Kuai.gfkf & id & SX.gfkf & shuxing属性 & SX.gfkf & value '修改属性重新拼接
                                    End If
                                    fangma = True '已处理过此行
                                    X = True '记住已更新过属性退出更新
                                End If
                            End If
                        End If
                        If fangma = False Then
                            If s = "" Then
                                s = Str
                            Else
                                s = s & Kuai.gfkf & Str
                            End If
                        End If
                    Next
                End If
                ' No block matched, so the pair is appended as a new last block, or becomes the
                ' whole text when GText was empty.
                If X = False Then
                    If s = "" Then
                        s = id & SX.gfkf & shuxing属性 & SX.gfkf & value
                    Else
                        s = s & Kuai.gfkf & id & SX.gfkf & shuxing属性 & SX.gfkf & value
                    End If
                End If
                GText = s
            End If
        End Set
    End Property
#Region "----------------XML文本相关-----------------"
    Private Function get_GetIdIntes返回指定位的ID名(ByVal Wei As Integer) As String
        Dim Csidd As String = ""
        Dim kj As Integer = Coundfor块()
        ' Positions are 1-based, so 0, a negative value or a value past the last block all return
        ' "".
        If Wei = 0 Then
            Csidd = ""
        Else
            If kj > 0 Then
                For i = 1 To kj
                    If i = Wei Then
                        Csidd = SX.QuShu(Kuai.QuShu(GText, i), 1) '取id的编号
                        Exit For
                    End If
                Next
            End If
        End If
        Return Csidd
    End Function
    Public Function GetTab三列() As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        dt.Columns.Add("bid", Type.GetType("System.String"))
        dt.Columns.Add("sx", Type.GetType("System.String"))
        dt.Columns.Add("value", Type.GetType("System.String"))
        Dim kj As Integer = Coundfor块()
        If kj = 0 Then
            Return (dt)
        End If
        Dim Str As String = ""
        ' Every block gets a row, including blocks with missing parts, which give empty cells.
        For i = 1 To kj
            Str = Kuai.QuShu(GText, i)
            dr = dt.NewRow
            dr("bid") = SX.QuShu(Str, 1)
            dr("sx") = SX.QuShu(Str, 2)
            dr("value") = SX.QuShu(Str, 3)
            dt.Rows.Add(dr)
        Next
        Return (dt)
    End Function
    Public Function Get所有属性名() As String
        Dim s As String = ""
        Dim dt As New DataTable
        dt = GetTab三列()
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ' Blocks with an empty attribute are skipped; the remaining names are combined
                ' through ts.AddTextTo串中无就增加.
                If dt.Rows(i)("sx").ToString <> "" Then
                    s = ts.AddTextTo串中无就增加(s, dt.Rows(i)("sx").ToString)
                End If
            Next
        End If
        Return s
    End Function
    Public Function Get拥有指定属性的所有bid(ByVal sx属性 As String) As String
        Dim dt As New DataTable
        dt = GetTab三列()
        Dim s As String = ""
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                ' The attribute is matched with plain =, with no ToLower as in the indexer.
                If dt.Rows(i)("sx").ToString = sx属性 Then
                    s = ts.AddTextTo串中无就增加(s, dt.Rows(i)("bid").ToString)
                End If
            Next
        End If
        Return s
    End Function

    Private ReadOnly Property Coundfor块() As Integer
        Get
            ' Every scan in the class depends on this count, so it always reflects the current
            ' GText.
            Return Kuai.ZuShu(GText)
        End Get
    End Property
    Public Function GetIdFortab指定id返所有属性为表(ByVal id As String) As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        dt.Columns.Add("sx", Type.GetType("System.String"))
        dt.Columns.Add("value", Type.GetType("System.String"))
        If id = "" Then Return (dt)
        Dim cou As Integer = get_coundforid属性数(id)
        If cou > 0 Then
            ' The names are gathered in block order, and each value is then read back through the
            ' indexer. If an id repeats an attribute, each of those rows gets the value of the
            ' first matching block.
            Dim shu As String = get_Intsforid所有属性名(id)
            For i = 1 To cou
                dr = dt.NewRow
                dr("sx") = ts.QuShu(shu, i)
                dr("value") = SetOrGet属性(id, CStr(dr("sx")))
                dt.Rows.Add(dr)
            Next
            Return dt
        Else
            Return dt
        End If
    End Function
    Public Function GetKuaiforTab() As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        dt.Columns.Add("bid", Type.GetType("System.String"))
        ' With empty text, the table comes back with only its bid column.
        If GText = "" Then
            Return (dt)
        End If
        Dim ids As String = GetId文本串()
        Dim n As Integer = ts.ZuShu(ids)
        If n = 0 Then
            Return (dt)
        End If
        For i = 1 To n
            dr = dt.NewRow
            dr("bid") = ts.QuShu(ids, i)
            dt.Rows.Add(dr)
        Next
        Return (dt)
    End Function
    Public ReadOnly Property GetId文本串() As String
        Get
            Dim s As String = ""
            Dim kj As Integer = Coundfor块()
            If kj > 0 Then
                Dim sr As String
                Dim id As String
                For i = 1 To kj
                    sr = Kuai.QuShu(GText, i)
                    ' A block adds its id only if SX.ZuShu finds more than one part, so blocks
                    ' holding a lone id are not listed.
                    If SX.ZuShu(sr) > 1 Then
                        id = SX.QuShu(sr, 1)
                        s = ts.AddTextTo串中无就增加(s, id)
                    End If
                Next
            End If
            Return s
        End Get
    End Property
    Public Sub del清除指定id(ByVal id As String)
        If id <> "" Then
            Dim kj As Integer = Coundfor块()
            If kj > 0 Then
                Dim s As String = ""
                For i = 1 To kj
                    ' Every block whose id matches case-insensitively is dropped, not just the
                    ' first. If all blocks match, GText becomes "".
                    If SX.QuShu(Kuai.QuShu(GText, i), 1).ToLower = id.ToLower Then
                    Else
                        If s = "" Then
                            s = Kuai.QuShu(GText, i)
                        Else
                            s = s & Kuai.gfkf & Kuai.QuShu(GText, i)
                        End If

                    End If
                Next
                GText = s
            End If
        End If
    End Sub
    Public Function cz存在指定的id(ByVal id As String) As Boolean
        Dim cz As Boolean = False
        Dim kj As Integer = Coundfor块()
        If kj > 0 Then
            For i = 1 To kj
                ' Unlike the indexer and del清除指定id, this test is case-sensitive, and it stops at
                ' the first block whose id matches.
                If SX.QuShu(Kuai.QuShu(GText, i), 1) = id Then
                    cz = True
                    Exit For
                End If
            Next
        End If
        Return cz
    End Function
    Public Function get_coundforid属性数(ByVal id As String) As Integer
        ' Counts the names returned by get_Intsforid所有属性名, so empty attributes are not counted and
        ' repeated names are counted each time.
        Return ts.ZuShu(get_Intsforid所有属性名(id))
    End Function

    ''' <summary>
    ''' Counts distinct ids from GetId文本串, so ids from single-part blocks are left out.
    ''' </summary>
    Public Function CountId() As Integer
        Return ts.ZuShu(GetId文本串())
    End Function
    Public Function get_Intsforid所有属性名(ByVal id As String) As String
        Dim x属姓 As String = ""
        If id <> "" Then
            If GText <> "" Then
                Dim kj As Integer = Coundfor块()
                If kj > 0 Then
                    Dim sr As String
                    Dim sid As String
                    For i = 1 To kj
                        sr = Kuai.QuShu(GText, i)
                        If sr <> "" Then
                            sid = SX.QuShu(sr, 1)
                            If id.ToLower = sid.ToLower Then
                                If SX.QuShu(sr, 2) <> "" Then
                                    If x属姓 = "" Then
                                        x属姓 = SX.QuShu(sr, 2)
                                    Else
                                        ' Names are joined with "," in block order; repeats are
                                        ' kept and empty attributes are skipped.
                                        x属姓 = x属姓 & "," & SX.QuShu(sr, 2)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End If
        Return x属姓
    End Function
    Private Function ToDataTabDesc(ByVal tab As DataTable, ByVal lie As String, Optional ByVal FangFa As String = "ASC") As DataTable
        Dim SortDV As DataView
        Dim CTab As New DataTable()
        Dim tempRow As DataRow
        ' A null table or an empty column name gives back a new table with no columns. A table
        ' with no rows gives back a copy of its schema with no rows.
        If tab Is Nothing = False Then
            If lie <> "" Then
                CTab = tab.Clone
                If tab.Rows.Count > 0 Then
                    SortDV = New DataView()
                    ' This sets the sort on the caller's DefaultView, which stays set after the
                    ' call. FangFa is appended as given, for example "DESC".
                    tab.DefaultView.Sort = lie & " " & FangFa
                    SortDV = tab.DefaultView
                    For rowint = 0 To tab.Rows.Count - 1
                        tempRow = Nothing
                        tempRow = CTab.NewRow
                        For columnint = 0 To tab.Columns.Count - 1
                            ' Rows are read through the sorted view by position, so CTab receives
                            ' the rows in sorted order while tab keeps its own row order.
                            tempRow(columnint) = SortDV(rowint)(columnint)
                        Next
                        CTab.Rows.Add(tempRow)
                    Next
                    Return CTab
                End If
            End If
        End If
        Return CTab
    End Function
#End Region
End Class
