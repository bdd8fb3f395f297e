''' <summary>
''' Keeps a flat text of records alongside a parsed copy of them, and offers lookups, edits and
''' reshaped views over the records. Each record is a block of up to three segments (id, attribute
''' name, value). Blocks are cut on Kuai.gfkf and segments on SX.gfkf. GetTab三列 scans bText into a
''' three-column table held in btab. The default property and del清除指定id edit btab, and TabtoText
''' writes btab back into bText. Several readers (GetFindValue, Get所有属性名, Get拥有指定属性的所有bid, GetId文本串)
''' reparse bText instead of reading btab, so they only see edits once bText has been regenerated.
''' </summary>
Public Class XMLfast类似
    Private bText As String '正文

    ''' <summary>
    ''' Kuai.gfkf is the string that ends one block in bText; it is compared against bText with Mid
    ''' while parsing and inserted between blocks by TabtoText.
    ''' </summary>
    Private Kuai As ZhiFu任意字符分段 '分块用任意字符(default:|<|>|#|;)
    ''' <summary>
    ''' SX.gfkf is the string that separates the bid, sx and value segments inside a block, both
    ''' when parsing and when serialising.
    ''' </summary>
    Private SX As ZhiFu任意字符分段 '属性的分隔符(default:|#>>)
    Dim ts As New TextSet
    ''' <summary>
    ''' Working copy of the records, with columns bid, sx and value. It is Nothing until text is
    ''' parsed or a value is set; Coundfor块 and cz存在指定的id treat Nothing as having no rows.
    ''' </summary>
    Dim btab As DataTable '用属性id#属性名#属性值做成的DataTable
    ''' <summary>
    ''' Both separators are set before parsing, because GetTab三列 reads Kuai.gfkf and SX.gfkf. With
    ''' empty text btab stays Nothing and is built lazily later.
    ''' </summary>
    Public Sub New(ByVal Text As String, Optional ByVal fenge块 As String = "|<|>|#|;", Optional ByVal fenGe属性 As String = "|#>>")

        bText = Text
        Kuai = New ZhiFu任意字符分段(fenge块)
        SX = New ZhiFu任意字符分段(fenGe属性)
        If bText <> "" Then
            btab = New DataTable
            btab = GetTab三列()
        End If
    End Sub
    ''' <summary>
    ''' Reading serialises btab rather than returning bText, so edits made with w写入bText中 = False
    ''' still show up. Writing replaces the text and rebuilds btab from it, discarding unsaved table
    ''' edits.
    ''' </summary>
    Public Property GText() As String
        Get
            Return TabtoText()
        End Get
        Set(ByVal value As String)
            bText = value
            btab = New DataTable
            btab = GetTab三列()

        End Set
    End Property
    ''' <summary>
    ''' Counts the records whose attribute and value both match, using a fresh parse of bText rather
    ''' than btab. Edits not yet written back to bText are therefore not counted.
    ''' </summary>
    Public Function GetFindValue(ByVal sx As String, ByVal value As String) As Integer
        Dim rz As Integer = 0
        Dim table1 As DataTable
        table1 = New DataTable
        table1 = GetTab三列()
        If table1.Rows.Count > 0 Then
            For i = 0 To table1.Rows.Count - 1
                ' Both comparisons are exact and case-sensitive. A value stored as DBNull compares
                ' as an empty string here.
                If table1.Rows(i)("sx").ToString = sx And table1.Rows(i)("value").ToString = value Then
                    rz += 1
                End If
            Next
        End If
        GetFindValue = rz
    End Function

    ''' <summary>
    ''' This is the default (indexed) property, so obj(id, attr) reads or writes one attribute. Only
    ''' the first row matching both id and attribute is used, so duplicate pairs in the text are
    ''' shadowed. The third argument matters only to the setter.
    ''' </summary>
    Default Public Property SetOrGet属性(ByVal id As String, ByVal shuxing属性 As String, Optional ByVal w写入bText中 As Boolean = True) As String
        Get
            If btab Is Nothing Then
                btab = New DataTable
                btab = GetTab三列()
            End If
            Dim rz As String = ""
            Dim i As Integer
            ' An empty id or attribute reads as an empty string without scanning.
            If id <> "" And shuxing属性 <> "" Then
                If btab.Rows.Count > 0 Then
                    For i = 0 To btab.Rows.Count - 1
                        If btab.Rows(i)("bid").ToString = id And btab.Rows(i)("sx").ToString = shuxing属性 Then
                            rz = btab.Rows(i)("value").ToString
                            Exit For
                        End If
                    Next i
                End If
            End If
            SetOrGet属性 = rz
        End Get
        Set(ByVal value As String)
            ' With an empty id or attribute the assignment is silently ignored.
            If id <> "" And shuxing属性 <> "" Then
                If btab Is Nothing Then
                    btab = GetTab三列()
                End If
                Dim num1 As Integer = btab.Rows.Count
                Dim b1 As Boolean = False
                If num1 > 0 Then
                    Dim i As Integer
                    For i = 0 To num1 - 1
                        If btab.Rows(i)("bid").ToString = id And btab.Rows(i)("sx").ToString = shuxing属性 Then
                            ' An empty value is stored as DBNull. TabtoText then writes it as an
                            ' empty third segment, so the attribute stays listed with no value.
                            If value <> "" Then
                                btab.Rows(i)("value") = value
                            Else
                                btab.Rows(i)("value") = DBNull.Value
                            End If
                            b1 = True
                            Exit For
                        End If
                    Next
                End If
                ' No existing pair was found, so a new row is appended at the end and is
                ' serialised as the last block.
                If b1 = False Then
                    Dim row As DataRow
                    row = btab.NewRow
                    row("bid") = id
                    row("sx") = shuxing属性
                    If value <> "" Then
                        row("value") = value
                    End If
                    btab.Rows.Add(row)

                End If
                ' When False, bText keeps its old content until something else regenerates it,
                ' such as GText, del清除指定id or Intsforid所有属性名. Methods that reparse bText will not
                ' see the change until then.
                If w写入bText中 = True Then bText = TabtoText()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns the id (first segment) of the Wei-th block, counting from 1. The number of blocks is
    ''' taken from btab's row count, not from bText. A Wei of 0, below 1 or beyond that count yields
    ''' an empty string.
    ''' </summary>
    Private ReadOnly Property GetIdIntes返回指定位的ID名(ByVal Wei As Integer) As String
        Get
            Dim rz As String = ""

            Dim 块数 As Integer = Coundfor块
            Dim i As Integer
            If Wei = 0 Then
                rz = ""
            ElseIf 块数 > 0 Then
                For i = 1 To 块数
                    If i = Wei Then
                        rz = SX.QuShu(Kuai.QuShu(bText, i), 1)
                        Exit For
                    End If
                Next i
            End If
            GetIdIntes返回指定位的ID名 = rz

        End Get

    End Property
    ''' <summary>
    ''' Builds the same three-column table as GetTab三列, but by asking Kuai and SX for each block and
    ''' segment in turn. The number of blocks comes from btab's row count rather than from scanning
    ''' bText.
    ''' </summary>
    Public Function GetTab三列慢() As DataTable
        Dim table1 As New DataTable

        table1.Columns.Add("bid", Type.GetType("System.String"))
        table1.Columns.Add("sx", Type.GetType("System.String"))
        table1.Columns.Add("value", Type.GetType("System.String"))
        Dim i As Integer
        Dim 块数 As Integer = Coundfor块
        If 块数 = 0 Then
            Return table1
        End If
        Dim k快 As String = ""

        For i = 1 To 块数
            k快 = Kuai.QuShu(bText, i)
            '属性!!
            Dim rowd As DataRow = table1.NewRow
            rowd("bid") = SX.QuShu(k快, 1)
            rowd("sx") = SX.QuShu(k快, 2)
            rowd("value") = SX.QuShu(k快, 3)
            table1.Rows.Add(rowd)
        Next
        Return table1
    End Function
    ''' <summary>
    ''' Scans bText once, character by character, and builds rows of bid, sx and value. A non-empty
    ''' bidname keeps only the blocks whose id equals it. For example, with block separator K and
    ''' attribute separator S, the text aSsizeS9KbScolorSred gives rows (a,size,9) and
    ''' (b,color,red).
    ''' </summary>
    Public Function GetTab三列(Optional ByVal bidname As String = "") As DataTable
        Dim table1 As New DataTable

        table1.Columns.Add("bid", Type.GetType("System.String"))
        table1.Columns.Add("sx", Type.GetType("System.String"))
        table1.Columns.Add("value", Type.GetType("System.String"))
        If bText = "" Then
            Return table1
        End If

        Dim kStart As Integer
        Dim kEnd As Integer
        Dim kuaiStart As Integer = 1
        Dim kuaiEnd As Integer = Kuai.gfkf.Length
        Dim sxStart As Integer = 1
        Dim sxEnd As Integer = SX.gfkf.Length
        Dim btextLength As Integer = bText.Length
        Dim KuaiFanGeFu As String = Kuai.gfkf
        Dim SxFanGeFu As String = SX.gfkf
        ' Without both separators no splitting is possible, so an empty table with columns is
        ' returned.
        If KuaiFanGeFu = "" Or SxFanGeFu = "" Then Return table1

        ' sx列数 is the 1-based index of the segment being collected in the current block.
        ' tArray(1..3) holds the id, attribute and value collected so far.
        Dim sx列数 As Integer = 1
        Dim tArray(3) As String
        tArray(1) = ""
        tArray(2) = ""
        tArray(3) = ""
        Dim rowc As DataRow
        Dim i2 As Integer '第几个id
        For i As Integer = 1 To btextLength
            ' A block separator ends the current segment and the whole block. The text since
            ' kuaiStart becomes the current segment, and kuaiStart moves past the separator.
            If Mid(bText, i, kuaiEnd) = KuaiFanGeFu Then
                kEnd = i - 1
                If kEnd >= kuaiStart Then
                    ' Segments after the third (sx列数 of 4 or more) are dropped. For example,
                    ' aSbScSd keeps a, b, c and discards d.
                    If sx列数 < 4 Then
                        tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)
                    End If
                Else
                    If sx列数 < 4 Then
                        tArray(sx列数) = ""
                    End If
                End If
                kuaiStart = i + kuaiEnd
                ' A block is emitted only if its id is non-empty. A block with no attribute
                ' separator before the block separator becomes a row with the whole block as bid
                ' and an empty sx. An empty value is left as DBNull.
                If tArray(1) <> "" Then
                    If bidname = "" Then
                        rowc = table1.NewRow
                        rowc("bid") = tArray(1)
                        rowc("sx") = tArray(2)
                        If tArray(3) <> "" Then rowc("value") = tArray(3)
                        i2 = i2 + 1


                        table1.Rows.Add(rowc)
                    ElseIf bidname = tArray(1) Then
                        rowc = table1.NewRow
                        rowc("bid") = tArray(1)
                        rowc("sx") = tArray(2)
                        If tArray(3) <> "" Then rowc("value") = tArray(3)
                        i2 = i2 + 1
                        table1.Rows.Add(rowc)
                    End If
                End If

                sx列数 = 1
                tArray(1) = ""
                tArray(2) = ""
                tArray(3) = ""
                ' Advances i to the separator's last character so that the For step resumes just
                ' after it. Near the end of the text the skip is not applied.
                If i + kuaiEnd - 1 < btextLength Then
                    '新加0726
                    i = i + kuaiEnd - 1
                    '0726
                End If

            End If



            ' An attribute separator closes the current segment and moves on to the next one. The
            ' block stays open until a block separator or the end of the text.
            If Mid(bText, i, sxEnd) = SxFanGeFu Then
                kEnd = i - 1
                If kEnd >= kuaiStart Then
                    If sx列数 < 4 Then
                        tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)
                    End If
                Else
                    If sx列数 < 4 Then
                        tArray(sx列数) = ""
                    End If
                End If
                kuaiStart = i + sxEnd
                sx列数 = sx列数 + 1


                If i + sxEnd - 1 < btextLength Then
                    '新加0726
                    i = i + sxEnd - 1
                    '0726
                End If


            End If

        Next

        ' Handles the text after the last block separator. It is emitted only if an attribute
        ' separator has already filled tArray(1), so a trailing block with no attribute separator
        ' produces no row.
        If tArray(1) <> "" Then
            kEnd = btextLength
            If kEnd >= kuaiStart Then
                If sx列数 < 4 Then
                    tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)
                End If
            Else
                If sx列数 < 4 Then
                    tArray(sx列数) = ""
                End If

            End If

            If bidname = "" Then
                Dim row As DataRow = table1.NewRow
                row("bid") = tArray(1)
                row("sx") = tArray(2)
                ' Unlike rows emitted inside the loop, the last block stores its value even when
                ' it is empty, so it gets an empty string instead of DBNull.
                row("value") = tArray(3)
                table1.Rows.Add(row)
                i2 = i2 + 1
            ElseIf bidname = tArray(1) Then
                Dim rowa As DataRow = table1.NewRow
                rowa("bid") = tArray(1)
                rowa("sx") = tArray(2)
                rowa("value") = tArray(3)
                table1.Rows.Add(rowa)
                i2 = i2 + 1
            End If

        End If

        Return table1
    End Function

    ''' <summary>
    ''' Serialises btab back into the text format: bid, sx and value are joined by SX.gfkf, and rows
    ''' are joined by Kuai.gfkf. A DBNull value becomes an empty string through ToString. A Nothing
    ''' or empty btab yields an empty string.
    ''' </summary>
    Public Function TabtoText() As String
        Dim k As String = ""
        If btab Is Nothing = False Then
            If btab.Rows.Count > 0 Then
                For i = 0 To btab.Rows.Count - 1
                    ' The first row is detected by k still being empty. If the first row
                    ' serialises to an empty string, the next row therefore gets no leading block
                    ' separator either.
                    If k = "" Then
                        k = k & btab.Rows(i)("bid").ToString & SX.gfkf & btab.Rows(i)("sx").ToString & SX.gfkf & btab.Rows(i)("value").ToString
                    Else
                        k = k & Kuai.gfkf & btab.Rows(i)("bid").ToString & SX.gfkf & btab.Rows(i)("sx").ToString & SX.gfkf & btab.Rows(i)("value").ToString
                    End If
                Next

            End If

        End If
        Return k
    End Function
    ''' <summary>
    ''' Same serialisation as the overload above, applied to a caller-supplied table that needs bid,
    ''' sx and value columns.
    ''' </summary>
    Public Function TabtoText(ByVal tab指定表 As DataTable) As String
        Dim k As String = ""
        If tab指定表 Is Nothing = False Then
            If tab指定表.Rows.Count > 0 Then
                For i = 0 To tab指定表.Rows.Count - 1
                    If k = "" Then
                        k = k & tab指定表.Rows(i)("bid").ToString & SX.gfkf & tab指定表.Rows(i)("sx").ToString & SX.gfkf & tab指定表.Rows(i)("value").ToString
                    Else
                        k = k & Kuai.gfkf & tab指定表.Rows(i)("bid").ToString & SX.gfkf & tab指定表.Rows(i)("sx").ToString & SX.gfkf & tab指定表.Rows(i)("value").ToString
                    End If
                Next

            End If

        End If
        Return k
    End Function
    ''' <summary>
    ''' Collects every non-empty attribute name from a fresh parse of bText, accumulated through
    ''' ts.AddTextTo串中无就增加. GetAllTab所有属性为列的表 uses the result to create one column per name.
    ''' </summary>
    Public Function Get所有属性名() As String
        Dim rz As String = ""

        Dim i As Integer
        Dim table1 As New DataTable
        table1 = GetTab三列()
        If table1.Rows.Count > 0 Then
            For i = 0 To table1.Rows.Count - 1
                If table1.Rows(i)("sx").ToString <> "" Then
                    rz = ts.AddTextTo串中无就增加(rz, table1.Rows(i)("sx").ToString)
                End If
            Next
        End If
        Return rz
    End Function
    ''' <summary>
    ''' Collects the bids of records whose attribute equals sx属性, reading a fresh parse of bText.
    ''' Edits kept only in btab are not included.
    ''' </summary>
    Public Function Get拥有指定属性的所有bid(ByVal sx属性 As String) As String
        Dim i As Integer
        Dim table1 As New DataTable
        table1 = GetTab三列()
        Dim rz As String = ""

        If table1.Rows.Count > 0 Then
            For i = 0 To table1.Rows.Count - 1
                If table1.Rows(i)("sx").ToString = sx属性 Then
                    rz = ts.AddTextTo串中无就增加(rz, table1.Rows(i)("bid").ToString)
                End If
            Next
        End If
        Return rz
    End Function
    ''' <summary>
    ''' Gives btab's row count, or 0 while btab is Nothing. Several methods use it as the number of
    ''' blocks in bText, which holds only while the two are in sync.
    ''' </summary>
    Private ReadOnly Property Coundfor块() As Integer
        Get
            If Me.btab Is Nothing = False Then
                Return btab.Rows.Count
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns one row per attribute of the given id, with the value found by the default property
    ''' getter. Because that getter returns the first match, a repeated attribute yields its first
    ''' value only.
    ''' </summary>
    Public Function GetIdFortab指定id返所有属性为表(ByVal id As String) As DataTable
        Dim table1 As New DataTable
        table1.Columns.Add("sx", Type.GetType("System.String"))
        table1.Columns.Add("value", Type.GetType("System.String"))
        If id = "" Then
            Return table1

        End If
        Dim zs As Integer
        Dim tex As String
        ' coundforid属性数 only decides whether any attribute exists. The names themselves come from
        ' Intsforid所有属性名, which also rewrites bText from btab as a side effect.
        zs = Me.coundforid属性数(id)
        If zs > 0 Then
            Dim texAll As String = Me.Intsforid所有属性名(id)
            tex = ""
            ' Intsforid所有属性名 may repeat a name. Passing the names through ts.AddTextTo串中无就增加
            ' collapses them before rows are created.
            For j As Integer = 1 To ts.ZuShu(texAll)
                tex = ts.AddTextTo串中无就增加(tex, ts.QuShu(texAll, j))
            Next
            For i As Integer = 1 To ts.ZuShu(tex)
                Dim row As DataRow = table1.NewRow
                row("sx") = ts.QuShu(tex, i)
                ' The third argument has no effect when reading; the getter only uses id and
                ' attribute.
                row("value") = SetOrGet属性(id, row("sx"), True)
                table1.Rows.Add(row)
            Next
            Return table1
        End If
        Return table1

    End Function
    ''' <summary>
    ''' Produces a one-column table of the ids listed by GetId文本串, one row per entry. Empty text or
    ''' no ids yields the empty table.
    ''' </summary>
    Public Function GetKuaiforTab() As DataTable

        Dim table1 As New DataTable

        table1.Columns.Add("bid", Type.GetType("System.String"))

        If bText = "" Then
            Return table1
        End If
        Dim tex As String
        Dim num As Integer
        tex = Me.GetId文本串
        num = ts.ZuShu(tex)
        If num = 0 Then
            Return table1
        End If
        Dim i As Integer
        For i = 1 To num
            Dim row As DataRow = table1.NewRow
            row("bid") = ts.QuShu(tex, i)
            table1.Rows.Add(row)
        Next
        Return table1
    End Function
    ''' <summary>
    ''' Runs the same character scan as GetTab三列 but keeps only the first segment of each block.
    ''' Each id is added through ts.AddTextTo串中无就增加, so the result is built from bText, not btab.
    ''' </summary>
    Public ReadOnly Property GetId文本串() As String
        Get
            Dim rz As String = ""

            If bText = "" Then

                Return ""
            End If

            Dim kStart As Integer
            Dim kEnd As Integer
            Dim kuaiStart As Integer = 1
            Dim kuaiEnd As Integer = Kuai.gfkf.Length
            Dim sxStart As Integer = 1
            Dim sxEnd As Integer = SX.gfkf.Length
            Dim btextLength As Integer = bText.Length
            Dim KuaiFanGeFu As String = Kuai.gfkf
            Dim SxFanGeFu As String = SX.gfkf
            If KuaiFanGeFu = "" Or SxFanGeFu = "" Then
                Return ""
            End If
            Dim sx列数 As Integer = 1
            Dim tArray(3) As String
            tArray(1) = ""

            Dim rowc As DataRow
            Dim i2 As Integer '第几个id
            For i As Integer = 1 To btextLength
                If Mid(bText, i, kuaiEnd) = KuaiFanGeFu Then '发现分隔符
                    kEnd = i - 1 '得到前块的末尾
                    If kEnd >= kuaiStart Then
                        ' Only segment 1 is ever stored; sx列数 still advances so that later
                        ' segments in the block are skipped.
                        If sx列数 < 2 Then
                            tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)
                        End If
                    Else
                        If sx列数 < 2 Then
                            tArray(sx列数) = ""

                        End If
                    End If

                    kuaiStart = i + kuaiEnd

                    'tArray(1)=id名
                    'tArray(2)=属性名
                    'tArray(3)=属性值
                    If tArray(1) <> "" Then

                        ' A block with no attribute separator contributes its whole text as an id,
                        ' matching the rows GetTab三列 emits inside the loop.
                        rz = ts.AddTextTo串中无就增加(rz, tArray(1))
                    End If
                    sx列数 = 1
                    tArray(1) = ""

                    '20080726新加
                    If i + kuaiEnd - 1 < btextLength Then

                        i = i + kuaiEnd - 1

                    End If
                    '20080726

                End If
                If Mid(bText, i, sxEnd) = SxFanGeFu Then '发现分隔符
                    kEnd = i - 1 '得到前块的末尾
                    If kEnd >= kuaiStart Then
                        If sx列数 < 2 Then

                            tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)

                        End If
                    Else
                        If sx列数 < 2 Then
                            tArray(sx列数) = ""
                        End If
                    End If
                    kuaiStart = i + sxEnd
                    sx列数 = sx列数 + 1
                    '...20080726新加
                    If i + sxEnd - 1 < btextLength Then

                        i = i + sxEnd - 1

                    End If
                    '...20080726
                End If

            Next

            ' As in GetTab三列, a trailing block counts only if an attribute separator already
            ' filled its id.
            If tArray(1) <> "" Then

                kEnd = btextLength
                If kEnd >= kuaiStart Then
                    If sx列数 < 2 Then
                        tArray(sx列数) = Mid(bText, kuaiStart, kEnd - kuaiStart + 1)
                    End If
                Else
                    If sx列数 < 2 Then
                        tArray(sx列数) = ""
                    End If

                End If
                rz = ts.AddTextTo串中无就增加(rz, tArray(1))

            End If
            Return rz
        End Get
    End Property

    ''' <summary>
    ''' Pivots the records into one row per bid, with one column per distinct attribute name. Rows
    ''' are sorted by bid so that equal bids become adjacent and can be merged. For example,
    ''' (b,size,9), (a,color,red), (a,size,1) gives a{color=red,size=1} and b{size=9}.
    ''' </summary>
    Public ReadOnly Property GetAllTab所有属性为列的表() As DataTable
        Get

            Dim table1 As New DataTable
            Dim table2 As New DataTable
            table1 = GetTab三列()


            ' With no records, the result has only the bid column and no rows.
            If table1.Rows.Count = 0 Then

                table2.Columns.Add("bid", Type.GetType("System.String"))

                Return table2
            End If
            ' The default sort direction of ToDataTabDesc is ascending, so bids are ordered as
            ' strings, for example "10" before "9".
            table1 = ToDataTabDesc(table1, "bid")

            Dim sAllsxName As String
            sAllsxName = Get所有属性名()

            Dim SXn As Integer
            If sAllsxName <> "" Then

                table2.Columns.Add("bid", Type.GetType("System.String"))
                SXn = ts.ZuShu(sAllsxName)
                ' The array is indexed from 1 to SXn to match the 1-based indexes used by
                ' ts.QuShu; slot 0 is unused.
                Dim arrsx(SXn) As String
                Dim i As Integer
                For i = 1 To SXn
                    arrsx(i) = ts.QuShu(sAllsxName, i)
                    table2.Columns.Add(arrsx(i), Type.GetType("System.String"))

                Next

                Dim kz As String = ""
                Dim row As DataRow
                For i = 0 To table1.Rows.Count - 1

                    If i = 0 Then
                        row = table2.NewRow
                        row("bid") = table1.Rows(i)("bid")
                        If table1.Rows(i)("sx").ToString <> "" Then

                            row(table1.Rows(i)("sx").ToString) = table1.Rows(i)("value")
                        End If
                        kz = table1.Rows(i)("bid").ToString
                    Else
                        ' A change of bid closes the pending pivot row and starts a new one. When
                        ' the same attribute appears twice for a bid, the later row in sorted
                        ' order overwrites the earlier value.
                        If kz <> table1.Rows(i)("bid").ToString Then
                            table2.Rows.Add(row)
                            row = table2.NewRow
                            row("bid") = table1.Rows(i)("bid")
                            If table1.Rows(i)("sx").ToString <> "" Then
                                row(table1.Rows(i)("sx").ToString) = table1.Rows(i)("value")
                            End If

                            kz = table1.Rows(i)("bid").ToString
                        Else
                            If table1.Rows(i)("sx").ToString <> "" Then
                                row(table1.Rows(i)("sx").ToString) = table1.Rows(i)("value")
                            End If
                            kz = table1.Rows(i)("bid").ToString

                        End If
                    End If
                Next
                ' The loop only adds a row when the bid changes, so the row for the last bid is
                ' added here.
                table2.Rows.Add(row)

                Return table2
            End If
            ' Reached only when records exist but none has an attribute name.
            table2.Columns.Add("bid", Type.GetType("System.String"))

            Return table2

        End Get
    End Property

    ''' <summary>
    ''' Removes every row whose bid matches id, or any entry of a comma-separated list of ids, and
    ''' then regenerates bText from btab. Nothing happens if id is empty or btab has no rows.
    ''' </summary>
    Public Sub del清除指定id(ByVal id As String)
        If id <> "" Then
            Dim zs As Integer

            zs = Coundfor块()
            If zs > 0 Then
                If Split(id, ",").Length = 1 Then '只一个id的无逗号时
                    Dim i As Integer
                    ' Rows in btab are never accepted, so Delete removes them from the collection
                    ' at once. That is why i advances only when the current row was kept.
                    While i < btab.Rows.Count
                        If btab.Rows(i)("bid").ToString = id Then
                            btab.Rows(i).Delete()
                        Else
                            i = (i + 1)
                        End If
                    End While
                Else
                    ' Each row is compared against every listed id. Entries are matched exactly,
                    ' so spaces around commas become part of the id.
                    Dim aIDs(Split(id, ",").Length) As String
                    aIDs = Split(id, ",")

                    Dim j As Integer
                    Dim zq As Integer = (Split(id, ",").Length)
                    Dim Break1 As Boolean
                    Dim k As Integer
                    While j < btab.Rows.Count
                        Break1 = False
                        k = 0
                        For k = 0 To zq - 1
                            If btab.Rows(j)("bid").ToString = aIDs(k) Then
                                btab.Rows(j).Delete()
                                Break1 = True
                                Exit For
                            End If

                        Next
                        If Break1 = False Then j = j + 1

                    End While
                End If
                bText = TabtoText()

            End If

        End If


    End Sub
    Private Function GO(ByVal i As Integer, ByVal a() As Integer) As Integer()
        Dim j As Integer
        For j = i To a.Length - 1
            a(j) = a(j + 1)
        Next j

        Array.Resize(a, a.Length)
        Return a
    End Function
    ''' <summary>
    ''' Checks only btab, so text assigned but never parsed, or a btab that is still Nothing,
    ''' reports False.
    ''' </summary>
    Public Function cz存在指定的id(ByVal id As String) As Boolean
        Dim rz As Boolean = False
        Dim i As Integer
        If Me.btab Is Nothing = False Then

            If btab.Rows.Count > 0 Then

                For i = 0 To btab.Rows.Count - 1
                    If btab.Rows(i)("bid").ToString = id Then
                        rz = True
                        Exit For
                    End If

                Next

            Else
                rz = False
            End If

        Else
            rz = False
        End If
        Return rz

    End Function
    ''' <summary>
    ''' Counts distinct attribute names for the id in btab. Unlike GetShuXingindexForId属性数量,
    ''' repeated names are counted once.
    ''' </summary>
    Public ReadOnly Property coundforid属性数(ByVal id As String) As Integer
        Get
            If btab Is Nothing = False Then

                If btab.Rows.Count = 0 Then Return 0
                Dim tex As String = ""
                Dim i As Integer
                For i = 0 To btab.Rows.Count - 1
                    If btab.Rows(i)("bid") = id Then
                        tex = ts.AddTextTo串中无就增加(tex, btab.Rows(i)("sx").ToString)
                    End If
                Next i
                coundforid属性数 = ts.ZuShu(tex)
            Else
                coundforid属性数 = 0
            End If

        End Get

    End Property

    ''' <summary>
    ''' Gives the number of entries in GetId文本串, taken from a fresh parse of bText.
    ''' </summary>
    Public Function CountId() As Integer
        Dim rz As Integer

        rz = ts.ZuShu(GetId文本串)

        CountId = rz
    End Function
    ''' <summary>
    ''' Counts every attribute-name entry for the id, repeats included, because Intsforid所有属性名 does
    ''' not collapse duplicates.
    ''' </summary>
    Public Function GetShuXingindexForId属性数量(ByVal id As String) As Integer

        Dim tex属性名 As String
        tex属性名 = Intsforid所有属性名(id)
        If tex属性名 = "" Then

            Return 0
        End If

        Return ts.ZuShu(tex属性名)

    End Function
    ''' <summary>
    ''' Comma-joins the non-empty attribute names of every block whose first segment equals id, in
    ''' block order. bText is first regenerated from btab so that unsaved table edits are seen.
    ''' </summary>
    Public ReadOnly Property Intsforid所有属性名(ByVal id As String) As String
        Get

            Dim rz As String = ""

            If id <> "" Then
                Me.bText = TabtoText()

                If bText <> "" Then
                    Dim num块 As Integer
                    ' The block count comes from btab, which matches the just-regenerated bText
                    ' one block per row.
                    num块 = Coundfor块()
                    If num块 > 0 Then

                        Dim tex以块的字符串存放 As String
                        Dim i As Integer

                        For i = 1 To num块

                            tex以块的字符串存放 = Kuai.QuShu(bText, i)

                            If tex以块的字符串存放 <> "" Then
                                If id = SX.QuShu(tex以块的字符串存放, 1) Then

                                    If SX.QuShu(tex以块的字符串存放, 2) <> "" Then
                                        If rz = "" Then

                                            rz = SX.QuShu(tex以块的字符串存放, 2)


                                        Else
                                            rz &= "," & SX.QuShu(tex以块的字符串存放, 2)

                                        End If

                                    End If

                                End If

                            End If

                        Next i

                    End If

                End If

            End If
            Intsforid所有属性名 = rz

        End Get

    End Property

    ''' <summary>
    ''' Returns a copy of tab with rows ordered by column lie, ascending by default. The ordering is
    ''' done by setting the Sort of tab's own DefaultView, so the caller's table keeps that sort
    ''' afterwards.
    ''' </summary>
    Private Function ToDataTabDesc(ByVal tab As DataTable, ByVal lie As String, Optional ByVal FangFa As String = "ASC") As DataTable
        Dim tab1 As New DataTable
        If tab Is Nothing = False Then
            If lie <> "" Then
                ' Clone copies the columns but not the rows, so an empty source gives an empty
                ' table with the same schema. A Nothing table or empty column name gives a table
                ' with no columns.
                tab1 = tab.Clone
                If tab.Rows.Count > 0 Then
                    Dim tabDataView As New DataView

                    tab.DefaultView.Sort = lie & " " & FangFa

                    tabDataView = tab.DefaultView


                    Dim i As Integer
                    Dim j As Integer


                    For i = 0 To tab.Rows.Count - 1
                        Dim row As DataRow = Nothing
                        row = tab1.NewRow
                        For j = 0 To tab.Columns.Count - 1
                            ' Values are copied by column position in view order, which is what
                            ' makes tab1's physical row order sorted.
                            row(j) = tabDataView.Item(i)(j)

                        Next

                        tab1.Rows.Add(row)
                    Next i

                    Return tab1

                End If

            End If

        End If


        Return tab1
    End Function


End Class
