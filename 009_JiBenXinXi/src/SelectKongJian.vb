''' <summary>
''' A lookup box control: a text box and a square button let the user pick a record, keeping the
''' picked record's encoded value in TextBox1.Tag and readable text in TextBox1.Text. Setting
''' selectNR内容 builds the SelectGet that every lookup goes through and clears any selection. Typing
''' marks the entry as manual, and losing focus starts Timer1, whose tick resolves the typed text to
''' a row; Button1 opens a selection dialog instead. Tag changes raise Text_tag修改 with the new and
''' previous tag, and the bText变 flag brackets code-driven Text writes so TextChanged ignores them.
''' </summary>
Public Class SelectKongJian
    Private textlei As New TextSet.TextSet
    ''' <summary>
    ''' Built with the ",|," separator and used to take numbered pieces of the tag with QuShu; piece
    ''' 2 is shown while the box has focus, piece 3 after focus leaves.
    ''' </summary>
    Private BTextLei As New TextSet.ZhiFu任意字符分段(",|,")
    Private bGLTextLei As New TextSet.TextSet
    ''' <summary>
    ''' Tag dropped when the user began typing, kept so a later Text_tag修改 event can still report it
    ''' as the old tag.
    ''' </summary>
    Dim Jiu旧tag As String
    ''' <summary>
    ''' True while the code itself writes TextBox1.Text; TextChanged and the timer skip their
    ''' manual-edit handling while it is set.
    ''' </summary>
    Dim bText变 As Boolean
    ''' <summary>
    ''' Set by a user edit and cleared once the timer or a leaf check has handled the typed text;
    ''' tells the timer to look the text up.
    ''' </summary>
    Dim bText手动 As Boolean
    ''' <summary>
    ''' StrText and StrTag are snapshots taken on focus; the timer raises the change event only when
    ''' text or tag differ from them.
    ''' </summary>
    Dim StrText As String
    Dim StrTag As String

    ''' <summary>
    ''' Any edit clears the red error color, but only a user edit (bText变 False) unbinds the tag,
    ''' saving a non-empty one first, so half-typed text is not left paired with the old record.
    ''' </summary>
    Private Sub Textbox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        TextBox1.ForeColor = Color.Black
        If bText变 = False Then
            bText手动 = True
            If TextBox1.Tag <> "" Then Jiu旧tag = TextBox1.Tag
            TextBox1.Tag = ""
        End If

    End Sub

    ''' <summary>
    ''' For a bound entry the display is swapped to tag piece 2 under the bText变 guard, and the
    ''' snapshot text is retaken afterwards so refocusing without a change compares equal.
    ''' </summary>
    Private Sub Textbox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        StrText = TextBox1.Text
        StrTag = TextBox1.Tag
        If TextBox1.Tag <> "" Then
            bText变 = True
            TextBox1.Text = BTextLei.QuShu(TextBox1.Tag, 2)
            StrText = TextBox1.Text
            bText变 = False
        End If

    End Sub

    ''' <summary>
    ''' Checking is deferred to Timer1; Button1's MouseDown turns the timer off so pressing the
    ''' button right after leaving the box skips the typed-text lookup.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Timer1.Enabled = True

    End Sub
    ''' <summary>
    ''' An empty NewTag means the selection was cleared.
    ''' </summary>
    Public Event Text_tag修改(ByVal NewTag As String, ByVal oldtag As String)
    Private Sub SelectKongJian_RegionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.RegionChanged

    End Sub

    ''' <summary>
    ''' Keeps the control one text box high with a square button on the right; e.g. width 200 and
    ''' box height 21 give a 21 by 21 button at left 179 and a 179-wide box.
    ''' </summary>
    Private Sub SelectKongJian_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = TextBox1.Height
        TextBox1.Left = 0
        TextBox1.Top = 0
        Button1.Width = TextBox1.Height
        Button1.Height = TextBox1.Height
        Button1.Top = 0
        TextBox1.Width = Me.Width - Button1.Width
        Button1.Left = TextBox1.Width
    End Sub
    Private bNeiRong As String
    Public Property selectNR内容() As String

        Get
            Return bNeiRong
        End Get
        Set(ByVal value As String)
            bNeiRong = value
            ' An empty value is stored but builds nothing, so the old SelectGet stays; Timer1 and
            ' Button1 then do nothing because they test for empty first.
            If value = "" Then Exit Property


            ' Pieces 1 and 2 of the value, taken with textlei, become the two SelectGet arguments.
            bSelLei = New SelectGet(textlei.QuShu(value, 1), textlei.QuShu(value, 2))

            ' Any previous selection is dropped, and a Text_tag修改 event reports the removed tag,
            ' so a new source starts unbound.
            bText变 = True
            If TextBox1.Tag <> "" Then
                RaiseEvent Text_tag修改("", TextBox1.Tag)
            End If
            TextBox1.ForeColor = Color.Black
            StrText = ""
            StrTag = ""
            Jiu旧tag = ""
            TextBox1.Text = ""
            TextBox1.Tag = ""
            bText变 = False

        End Set
    End Property
    ''' <summary>
    ''' Created empty in New so the Gty-based properties have an object before selectNR内容 is set.
    ''' </summary>
    Public bSelLei As SelectGet

    Public ReadOnly Property GetBid() As String
        Get
            ' Reads tag piece 1 through Gty.bty, while Bid reads it through Gty itself;
            ' GetNameText and GetLeiText rely on this one.
            Return bSelLei.Gty.bty.GetTagZhi(TextBox1.Tag, 1)
        End Get
    End Property

    Private Sub TextandButton1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Property Text() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal value As String)
            ' Written without the bText变 guard, so an outside set counts as typing and unbinds the
            ' tag.
            TextBox1.Text = value
        End Set
    End Property
    Public ReadOnly Property G_TextFind非焦点() As String
        Get
            ' G_TextFind非焦点 and G_TextFind焦点 return tag pieces 3 and 2 as read by Gty.GetTagZhi.
            Return bSelLei.Gty.GetTagZhi(TextBox1.Tag, 3)
        End Get
    End Property
    Public ReadOnly Property G_TextFind焦点() As String
        Get
            Return bSelLei.Gty.GetTagZhi(TextBox1.Tag, 2)
        End Get
    End Property
    ''' <summary>
    ''' 返回绑定的ID,不返回事件
    ''' </summary>
    ''' <param name="no不返回修改事件"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bid(Optional ByVal no不返回修改事件 As Boolean = False) As String
        Get
            Return bSelLei.Gty.GetTagZhi(TextBox1.Tag, 1)
        End Get
        Set(ByVal value As String)
            bSelLei.Gty.Text直接显示已绑定信息(value, no不返回修改事件)
        End Set
    End Property
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        bSelLei = New SelectGet("", "")

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub SelectKongJian_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    Public ReadOnly Property GetTextTag() As String
        Get
            Dim str As String = ""
            ' Returns the visible text only once a source is set; otherwise empty.
            If selectNR内容 <> "" Then
                str = TextBox1.Text
            Else

            End If
            Return str

        End Get
    End Property
    Public ReadOnly Property GetNameText() As String
        Get
            Dim str As String = ""
            If selectNR内容 <> "" Then
                If GetBid <> "" Then
                    ' Finds the row for the bound id and reads its full-name column, located
                    ' through Col; empty when there is no source, id or row.
                    Dim aLei As DataRow = bSelLei.Gty.GetRowForBid(GetBid)
                    If aLei Is Nothing = False Then
                        str = aLei.Item(bSelLei.Gty.Col(TongYong.TongYongData.sx属性.全名称)).ToString
                    Else

                    End If
                Else

                End If

            Else

            End If

            Return str
        End Get

    End Property
    Public ReadOnly Property GetLeiText(ByVal leiName As String) As String
        Get
            Dim str As String = ""
            leiName = Trim(leiName)
            ' Same row lookup, but reads the column named by the trimmed leiName; a blank name
            ' gives empty.
            If selectNR内容 <> "" And leiName <> "" Then
                If GetBid <> "" Then
                    Dim aLei As DataRow = bSelLei.Gty.GetRowForBid(GetBid)
                    If aLei Is Nothing = False Then
                        str = aLei.Item(leiName).ToString
                    Else

                    End If
                Else

                End If

            Else

            End If

            Return str
        End Get

    End Property

    ''' <summary>
    ''' Runs after focus leaves and settles the box: blank text clears the binding, typed text is
    ''' resolved to a row, and untouched bound text goes back to its unfocused form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If selectNR内容 = "" Then Exit Sub
        Timer1.Enabled = False

        If bText变 = False Then
            If Trim(TextBox1.Text) <> "" Then
                If bText手动 = True Then
                    ' No matching row leaves the box red and unbound and reports the lost tag with
                    ' an empty new tag.
                    Dim aRow As DataRow = bSelLei.Gty.bty.FindTextToRow(bGLTextLei.QuKongQian(TextBox1.Text), "")
                    If aRow Is Nothing Then
                        Dim OLDtag As String = Jiu旧tag
                        TextBox1.Tag = ""
                        Jiu旧tag = ""
                        RaiseEvent Text_tag修改(TextBox1.Tag, OLDtag)
                        TextBox1.ForeColor = Color.Red
                        ToolTip1.SetToolTip(TextBox1, "")
                    Else
                        Dim oldtag As String = Jiu旧tag
                        TextBox1.Tag = bSelLei.Gty.bty.ShowFh返回内容(TongYong.TongYong数据.hGet行中的值.bid, aRow, "\")
                        Dim bRE As Boolean = True
                        ' bRE is True when text or tag differ from the focus snapshot, so leaving
                        ' without a real change raises no event.
                        If (TextBox1.Text <> StrText) Or (StrTag <> TextBox1.Tag) Then
                            bRE = True
                        Else
                            bRE = False
                        End If


                        TextBox1.ForeColor = Color.Black
                        ' When only leaf records are allowed and the row's leaf-flag column reads
                        ' "1", the row is refused: red text, cleared tag, and a return before any
                        ' event.
                        If bSelLei.Gty.bty.MyTj.Show对话框值.only只要末级 = True Then
                            If bSelLei.Gty.bty.MyTj.BHMoJilie末级标志 <> "" Then
                                If aRow.Item(bSelLei.Gty.bty.MyTj.BHMoJilie末级标志).ToString = "1" Then
                                    TextBox1.ForeColor = Color.Red
                                    ToolTip1.SetToolTip(TextBox1, "")
                                    TextBox1.Tag = ""
                                    bText手动 = False
                                    Exit Sub
                                End If
                            End If

                        End If
                        bText变 = True
                        ' Display text is rewritten from the row under the guard so this write is
                        ' not taken as another manual edit.
                        TextBox1.Text = bSelLei.Gty.bty.ShowFh返回内容(TongYong.TongYong数据.hGet行中的值.mText1, aRow, "\")
                        bText变 = False
                        Dim mytext As String = TextBox1.Text
                        ' The tooltip gets tag piece 2 in front when the focused and unfocused
                        ' display columns differ; e.g. piece 2 "001" and text "Cash" give "001
                        ' Cash".
                        If BTextLei.QuShu(TextBox1.Tag, 2) <> "" And (bSelLei.Gty.bty.MyTj.Show对话框值.jText焦点显示列 <> bSelLei.Gty.bty.MyTj.Show对话框值.fText非焦点显示列) Then
                            mytext = BTextLei.QuShu(TextBox1.Tag, 2) & " " & mytext
                        End If
                        ToolTip1.SetToolTip(TextBox1, mytext)
                        If bRE = True Then

                            RaiseEvent Text_tag修改(TextBox1.Tag, oldtag)
                        End If

                    End If
                    bText手动 = False
                Else

                    If TextBox1.Tag <> "" Then
                        bText变 = True
                        ' Not typed by hand: piece 3 replaces the piece 2 that GotFocus showed.
                        TextBox1.Text = BTextLei.QuShu(TextBox1.Tag, 3)
                        bText变 = False
                    End If

                End If
            Else
                ' TextChanged normally cleared the tag already during typing, so the old tag falls
                ' back to Jiu旧tag.
                Dim OLDtag As String = If(TextBox1.Tag <> "", TextBox1.Tag, Jiu旧tag)
                TextBox1.Tag = ""
                Dim bRE As Boolean = True
                If (TextBox1.Text <> StrText) Or (StrTag <> TextBox1.Tag) Then
                    bRE = True
                Else
                    bRE = False
                End If
                If bRE = True Then
                    RaiseEvent Text_tag修改(TextBox1.Tag, OLDtag)
                End If
                Jiu旧tag = TextBox1.Tag
            End If
        End If
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Timer1.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If selectNR内容 = "" Then Exit Sub
        Timer1.Enabled = False

        Dim str As String
        ' The dialog is seeded with the bound entry's piece 2, or with the typed text when
        ' unbound.
        If TextBox1.Tag <> "" Then

            str = bGLTextLei.QuKongQian(BTextLei.QuShu(TextBox1.Tag, 2))
        Else

            str = bGLTextLei.QuKongQian(TextBox1.Text)
        End If
        Dim aRow As DataRow = bSelLei.Gty.bty.ShowForm(bSelLei.Gty.bty.MyTj.Show对话框值.tabLieName数据, bSelLei.Gty.bty.MyTj.Show对话框值.TextLiename文本, str)
        If aRow Is Nothing = False Then
            bText变 = True
            If bSelLei.Gty.bty.MyTj.Show对话框值.only只要末级 = True Then
                If bSelLei.Gty.bty.MyTj.BHMoJilie末级标志 <> "" Then
                    ' A refused non-leaf row is still shown, in red, but the tag is left unchanged
                    ' and no event is raised.
                    If aRow.Item(bSelLei.Gty.bty.MyTj.BHMoJilie末级标志).ToString = "1" Then
                        TextBox1.Text = bSelLei.Gty.bty.ShowFh返回内容(TongYong.TongYong数据.hGet行中的值.mText1, aRow, "\")
                        TextBox1.ForeColor = Color.Red
                        ToolTip1.SetToolTip(TextBox1, "")
                        bText变 = False

                        Exit Sub
                    End If
                End If

            End If

            TextBox1.Text = bSelLei.Gty.bty.ShowFh返回内容(TongYong.TongYong数据.hGet行中的值.mText1, aRow, "\")

            Dim OLDtag As String = TextBox1.Tag
            TextBox1.Tag = bSelLei.Gty.bty.ShowFh返回内容(TongYong.TongYong数据.hGet行中的值.bid, aRow, "\")
            ' A dialog pick always raises the event, without the snapshot comparison the timer
            ' uses.
            RaiseEvent Text_tag修改(TextBox1.Tag, OLDtag)

            TextBox1.ForeColor = Color.Black
            Dim mytext As String = TextBox1.Text
            If BTextLei.QuShu(TextBox1.Tag, 2) <> "" And (bSelLei.Gty.bty.MyTj.Show对话框值.jText焦点显示列 <> bSelLei.Gty.bty.MyTj.Show对话框值.fText非焦点显示列) Then
                mytext = BTextLei.QuShu(TextBox1.Tag, 2) & " " & mytext
            End If
            ToolTip1.SetToolTip(TextBox1, mytext)
            bText变 = False
            TextBox1.ForeColor = Color.Black
        Else
            ' If the dialog returns no row after typing, the timer is re-armed so the typed text
            ' is still checked.
            If bText手动 = True Then Timer1.Enabled = True


        End If

    End Sub
End Class
