' Helpers that keep WinForms combo boxes, a TreeView and grids in step with text and DataTable
' data. Tree methods walk the attached TreeView1 depth-first from the roots and return the first
' node whose text matches: exactly and case-insensitive, by leading characters, or anywhere in the
' text. Adding, deleting, renaming and moving nodes find their targets this way and then set image
' 0, 1 or 2 for collapsed, expanded or childless nodes. getTV must be called first, because every
' tree method and handler works through the TreeView1 field it sets. BeforeSelect stores the
' selected node's text in SetText for the expand and collapse handlers, and bianhua switches off
' the AfterSelect image logic. The grid methods copy a DataTable into a grid, either cell by cell
' or through column styles built from rows of the edit table.
Imports System.Windows.Forms

Public Class KongJian

    Dim lei As New gl(False)
    Dim T As New TextSet.TextSet
    ''' <summary>
    ''' When True, TreeView1_AfterSelect skips all of its image changes.
    ''' </summary>
    Public bianhua As Boolean
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whatever TreeView getTV assigns;
    ''' assigning another control moves the handlers to it.
    ''' </summary>
    Public WithEvents TreeView1 As TreeView
    ''' <summary>
    ''' Text of the node most recently passed to BeforeSelect; the expand and collapse handlers
    ''' compare node text against it.
    ''' </summary>
    Public SetText As String

    ''' <summary>
    ''' combo加入项目，有分隔符 “|”
    ''' </summary>
    ''' <param name="com"></param>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Sub ComboAddText(ByVal com As ComboBox, ByVal text As String)
        ' ZuShu's result is used as the item count and QuShu is read with 1-based indexes 1 to
        ' shu; a count of 0 leaves the combo empty after Clear.
        Dim shu As Integer = lei.ts.ZuShu(text)
        com.Items.Clear()
        For i As Integer = 1 To shu
            com.Items.Add(lei.ts.QuShu(text, i))
        Next
        ' DropDownList lets the user pick only one of the added items, not type free text.
        com.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' combo选择项目
    ''' </summary>
    ''' <param name="com"></param>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Sub combo(ByVal com As ComboBox, ByVal text As String)
        If com.Items.Count > 0 Then
            For i As Integer = 0 To com.Items.Count - 1
                ' Selects the first item equal to text; when no item is equal, the current
                ' selection is left unchanged.
                If com.Items(i) = text Then
                    com.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces C's items with column Lie of every row of T, in row order; unlike ComboAddText it
    ''' leaves DropDownStyle as it is. ToString turns DBNull cells into empty strings.
    ''' </summary>
    Sub comboxBangDing(ByVal C As ComboBox, ByVal T As DataTable, ByVal Lie As String)
        C.Items.Clear()
        If T.Rows.Count > 0 Then
            For i As Integer = 1 To T.Rows.Count
                C.Items.Add(T.Rows(i - 1)(Lie).ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' CanFocus is False for hidden or disabled controls, so those are left alone.
    ''' </summary>
    Public Sub ControlSetFocus(ByVal control As Control)
        If control.CanFocus Then
            control.Focus()
        End If
    End Sub


    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Selected image: 2 for a node without children, otherwise 1 when the next visible node's
        ' QuKongQian result is longer than this node's, else 0. On Error Resume Next lets the
        ' handler run on when a node, such as the last visible one, has no NextVisibleNode.
        If bianhua = False Then
            On Error Resume Next
            If e.Node.LastNode Is Nothing Then
                e.Node.SelectedImageIndex = 2
                e.Node.ImageIndex = 2
            Else
                If Len(lei.ts.QuKongQian(e.Node.NextVisibleNode.Text)) > Len(lei.ts.QuKongQian(e.Node.Text)) Then
                    e.Node.SelectedImageIndex = 1
                Else
                    e.Node.SelectedImageIndex = 0
                End If
            End If
            If e.Node.NextVisibleNode.Text Is Nothing Then
                If e.Node.LastNode Is Nothing Then
                    e.Node.SelectedImageIndex = 2
                    e.Node.ImageIndex = 2
                Else
                    e.Node.SelectedImageIndex = 0
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives ImageIndex 2 to every node without children, from the roots down; nodes with children
    ''' keep their image. Call it after filling TreeView1.
    ''' </summary>
    Public Sub chTree()
        For Each nod As TreeNode In TreeView1.Nodes
            chTreeNode(nod)
            If nod.LastNode Is Nothing Then
                nod.ImageIndex = 2
            End If
        Next
    End Sub
    Private Sub chTreeNode(ByVal n As TreeNode)
        For Each nod As TreeNode In n.Nodes
            If nod.LastNode Is Nothing Then
                nod.ImageIndex = 2
            End If
            chTreeNode(nod)
        Next
    End Sub
    ''' <summary>
    ''' Counts only direct children; grandchildren are not included.
    ''' </summary>
    Private Function XiaJiShu(ByVal nod As TreeNode) As Integer
        Dim jishu As Integer
        For Each nod1 As TreeNode In nod.Nodes
            jishu = jishu + 1
        Next
        Return jishu
    End Function
    ''' <summary>
    ''' 属于TreeAdd（）的扩展
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TreeDel(ByVal text As String) As String
        Dim tre As TreeNode

        Dim tre1 As TreeNode
        ' Lookup is by whole node text, case-insensitive, so the first match in depth-first order
        ' is removed together with its subtree.
        tre = GetNode(text)
        If tre Is Nothing = False Then
            tre1 = tre.Parent
            tre.Remove()
            If tre1 Is Nothing = False Then
                ' A parent left without children gets the childless image and becomes the selected
                ' node.
                If tre1.LastNode Is Nothing Then
                    tre1.ImageIndex = 2
                    tre1.SelectedImageIndex = 2
                    TreeView1.SelectedNode = tre1
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' 获取TreeNode
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNode(ByVal name As String) As TreeNode
        ' In VB a Nothing string compares equal to "", so this line turns Nothing into "" and
        ' keeps name.ToLower from failing.
        If name = "" Then name = ""
        ' Pre-order search: each root is tested before its subtree, and the first match ends the
        ' search. If nothing matches, the function ends without Return and gives Nothing.
        For Each nod As TreeNode In TreeView1.Nodes
            If nod.Text.ToLower = name.ToLower Then
                Return nod
            End If

            Dim F As TreeNode = bgetnode(nod, name)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function
    ''' <summary>
    ''' 当树节点的值加过字符后改变了（TreeAdd（）），可以调用DelKongQianText（）消除空格值，使树可以按字从大到小Sort
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DelKongQianText()
        Dim qu As String
        For Each nod As TreeNode In TreeView1.Nodes
            qu = lei.ts.QuKongQian(nod.Text)
            If Len(nod.Text) > Len(qu) Then
                ' Drops the QuKongQian part plus one following character. For example, 10
                ' characters of text with a 3-character QuKongQian result keep Mid(text, 5, 6),
                ' which is characters 5 to 10.
                nod.Text = Mid(nod.Text, Len(qu) + 2, Len(nod.Text) - Len(qu) - 1)
            End If
            delKqText(nod)
        Next
    End Sub
    ''' <summary>
    ''' Same trimming as DelKongQianText, applied recursively to every descendant.
    ''' </summary>
    Private Sub delKqText(ByVal Nod As TreeNode)
        Dim qu As String
        Dim node As New TreeNode
        For Each node In Nod.Nodes
            qu = lei.ts.QuKongQian(node.Text)
            If Len(node.Text) > Len(qu) Then
                node.Text = Mid(node.Text, Len(qu) + 2, Len(node.Text) - Len(qu) - 1)
            End If
            delKqText(node)
        Next
    End Sub
    ''' <summary>
    ''' Recursive helper of GetNode for the children of N, with the same whole-text,
    ''' case-insensitive match.
    ''' </summary>
    Private Function bgetnode(ByVal N As TreeNode, ByVal name As String) As TreeNode

        If name = "" Then name = ""
        For Each nod As TreeNode In N.Nodes
            If nod.Text.ToLower = name.ToLower Then
                Return nod
            End If
            Dim F As TreeNode = bgetnode(nod, name)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function

    ''' <summary>
    ''' 设置开头一样的值；
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLeftNode(ByVal name As String) As TreeNode
        If name = "" Then name = ""
        ' Compares only the first Len(name) characters, case-insensitive; for example, name "01"
        ' matches "0102 x". An empty name matches the first root node.
        Dim le As Integer = Len(name)
        For Each nod As TreeNode In TreeView1.Nodes
            If Left(nod.Text, le).ToLower = name.ToLower Then

                Return nod
            End If

            Dim F As TreeNode = bgetLeftnode(nod, name)
            If F Is Nothing = False Then

                Return F
            End If
        Next
    End Function
    Private Function bgetLeftnode(ByVal N As TreeNode, ByVal name As String) As TreeNode

        If name = "" Then name = ""
        Dim le As Integer = Len(name)
        For Each nod As TreeNode In N.Nodes
            If Left(nod.Text, le).ToLower = name.ToLower Then
                Return nod
            End If
            Dim F As TreeNode = bgetLeftnode(nod, name)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function

    ''' <summary>
    ''' 设置特点的一样的节点（SetText，）；
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInNode(ByVal name As String) As TreeNode
        If name = "" Then name = ""
        For Each nod As TreeNode In TreeView1.Nodes
            ' Matches when name occurs anywhere in the node text, not only at its start.
            If InStr(nod.Text, name) > 0 Then
                Return nod
            End If

            Dim F As TreeNode = bgetInnode(nod, name)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function
    Private Function bgetInnode(ByVal N As TreeNode, ByVal name As String) As TreeNode

        If name = "" Then name = ""
        For Each nod As TreeNode In N.Nodes
            If InStr(nod.Text, name) > 0 Then
                Return nod
            End If
            Dim F As TreeNode = bgetInnode(nod, name)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the full text of the first node whose QuKongQian result equals bh, case-insensitive,
    ''' or "" when none does.
    ''' </summary>
    Public Function forBianhaoGetNodText(ByVal bh As String) As String
        Dim Str As String = ""
        For Each Nod As TreeNode In TreeView1.Nodes
            If lei.ts.QuKongQian(Nod.Text).ToLower = bh.ToLower Then
                Return Nod.Text
            End If

            Dim N As TreeNode = forBianhaoGetNodText_2(Nod, bh)
            If N Is Nothing = False Then
                Return N.Text
            End If
        Next
        Return Str
    End Function
    Private Function forBianhaoGetNodText_2(ByVal n As TreeNode, ByVal bh As String) As TreeNode
        ' With an empty bh the child search stops at once, so only root nodes can match.
        If bh = "" Then Return Nothing
        For Each Nod As TreeNode In n.Nodes
            If lei.ts.QuKongQian(Nod.Text).ToLower = bh.ToLower Then

                Return Nod
            End If
            Dim F As TreeNode = forBianhaoGetNodText_2(Nod, bh)
            If F Is Nothing = False Then
                Return F
            End If
        Next
    End Function
    Public Function TreeAdd(ByVal ShanJitext As String, ByVal Addtext As String, Optional ByVal tagText As String = "") As String
        Dim tre As TreeNode
        Dim tre1 As TreeNode
        ' Nothing is turned into "" before GetNode; an empty or unknown parent text makes the new
        ' node a root.
        If ShanJitext Is Nothing = False Then
            If ShanJitext.ToString = "" Then ShanJitext = ""
        Else
            ShanJitext = ""
        End If
        tre1 = GetNode(ShanJitext)
        If tre1 Is Nothing = False Then
            ' The parent now has a child, so it gets image 1.
            tre1.ImageIndex = 1

            tre = tre1.Nodes.Add(Addtext)
            tre.ImageIndex = 2
            ' Selecting the new node raises BeforeSelect and AfterSelect, which update SetText
            ' and, unless bianhua is True, the selected image.
            tre.TreeView.SelectedNode = tre
            tre.SelectedImageIndex = 2
            tre.Tag = tagText
        Else

            tre = TreeView1.Nodes.Add(Addtext)
            tre.SelectedImageIndex = 2
            tre.ImageIndex = 2
            TreeView1.SelectedNode = tre
            tre.Tag = tagText
        End If
    End Function
    ''' <summary>
    ''' 修改编号，用于定一个表有多个编号，如果里面有个节点的编号属于Edit函数内容有问题，可以用此函数改动，不会改变组织结构、内容，只是改动编号，修改时要关闭树的BeforeSelect事件,多新动后要重新赋值一遍树节点，打开事件
    ''' </summary>
    ''' <param name="XiuGaiBH">要修改的编号</param>
    ''' <param name="HouText">修改的内容</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TreeEditBH(ByVal XiuGaiBH As String, ByVal HouText As String) As String
        ' Renames only the first node whose text starts with XiuGaiBH, and its children keep their
        ' text. Returns a message when no node matches.
        If GetLeftNode(XiuGaiBH) Is Nothing = False Then
            GetLeftNode(XiuGaiBH).Text = HouText
        Else
            Return "没有指定的节点！"
        End If

    End Function

    ''' <summary>
    ''' Row 0 holds column names and column 0 stays empty, so cell (i, j) holds table row i-1,
    ''' column j-1. For example, 3 columns and 2 rows give a grid of 3 rows by 4 columns. Every data
    ''' cell is locked.
    ''' </summary>
    Public Sub datatabTOdatagrid(ByVal grid As FlexCell.Grid, ByVal tab As DataTable)
        grid.Cols = tab.Columns.Count + 1
        grid.Rows = tab.Rows.Count + 1
        Dim i As Integer
        Dim j As Integer
        For i = 1 To tab.Columns.Count
            grid.Cell(0, i).Text = tab.Columns(i - 1).ColumnName
        Next
        If tab.Rows.Count <> 0 Then
            For i = 1 To tab.Rows.Count
                For j = 1 To tab.Columns.Count
                    grid.Cell(i, j).Text = tab.Rows(i - 1)(j - 1).ToString
                    grid.Cell(i, j).Locked = True
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each child's first Len(oldbh) characters are replaced by Nod's current QuKongQian result.
    ''' With oldbh "01" and a result of "02", child "0103 x" becomes "02" &amp; "03 x" = "0203 x".
    ''' Only children that have children are recursed into, with the child's new QuKongQian result
    ''' as oldbh.
    ''' </summary>
    Private Sub Edit修改编号统一(ByVal Nod As TreeNode, ByVal oldbh As String)
        Dim bh As String
        If Nod Is Nothing = False Then
            bh = lei.ts.QuKongQian(Nod.Text)
            For Each zi As TreeNode In Nod.Nodes
                If zi Is Nothing = False Then
                    zi.Text = bh & Mid(zi.Text, Len(oldbh) + 1, Len(zi.Text) - Len(oldbh))
                    If zi.LastNode Is Nothing = False Then
                        Edit修改编号统一(zi, lei.ts.QuKongQian(zi.Text))
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 改值，如果一组修改时（zhu一组修改=true）XiuGaitext还必须是编号，其中的子节点要改动位（此时的修改  叫修改编号统一） 可以改某单一节点（如果是一组修改 也表示改变整体），
    ''' 改完一定要重新赋值给树；一组修改时，修改的树新建节点前，要重新点开选择的节点，防止找不到
    ''' 哈哈！一组修改改变时还能改变节点编号并更新树中子节点编号，以前一直是用改单一的，开始还没有改Edit修改编号统一 ，用了好长时间
    ''' </summary>
    ''' <param name="XiuGaitext">要改的编号，不可重复，如果要改的是编号，要加一个选择一组修改的功能</param>
    ''' <param name="HouText">要修改的内容，再如果里面含编号，要改出一组修改的功能</param>
    ''' <param name="zhu一组修改">对应修改组织结构（一个表的）里面的节点,未选择修改当前节点，只改当前节点的所有信息，文本，KKkf,tag,</param>
    ''' <param name="NewParent">对应新添的父节点，不选改当前节点类别，选则把以XiuGaitext节点为根节点的树都移动到此新节点下面，主要用于修改编号整理时，所属类别改变</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TreeEdit(ByVal XiuGaitext As String, ByVal HouText As String, Optional ByVal zhu一组修改 As Boolean = False, Optional ByVal NewParent As String = "") As String
        Dim tre1 As TreeNode
        Dim tre3 As TreeNode
        Dim tre5 As TreeNode

        Dim tre4 As TreeNode
        ' Single edit: only the text of the exact-match node changes; its children and position
        ' stay as they are.
        If zhu一组修改 = False Then
            If GetNode(XiuGaitext) Is Nothing = False Then
                GetNode(XiuGaitext).Text = HouText
            Else
                Return "没有指定的节点！"
            End If
        Else
            tre5 = GetNode(XiuGaitext)
            If tre5 Is Nothing = False Then
                ' The node is renamed before cloning, so the clone and its copied subtree carry
                ' the new text.
                tre5.Text = HouText
                tre1 = tre5.Parent
                If NewParent = "" Then

                    ' Without NewParent the renamed subtree is added again as a root node,
                    ' selected, and the original is removed.
                    tre3 = tre5.Clone
                    Me.TreeView1.Nodes.Add(tre3)
                    Me.TreeView1.SelectedNode = tre3
                    tre5.Remove()
                    If tre1 Is Nothing = False Then
                        If tre1.LastNode Is Nothing Then
                            tre1.ImageIndex = 2
                            tre1.SelectedImageIndex = 2
                        End If
                    End If
                    ' The old prefix is taken from XiuGaitext, so each child's leading Len(oldbh)
                    ' characters are swapped for the new prefix.
                    Edit修改编号统一(tre3, lei.ts.QuKongQian(XiuGaitext))
                Else

                    ' If NewParent is not found, nothing is moved, but the node keeps the new text
                    ' set above.
                    tre4 = GetNode(NewParent)
                    If tre4 Is Nothing = False Then
                        Dim tr As TreeNode = tre5.Clone
                        tre4.Nodes.Add(tr)
                        Me.TreeView1.SelectedNode = tr

                        Edit修改编号统一(tr, lei.ts.QuKongQian(XiuGaitext))
                        tre5.Remove()

                        If tre1 Is Nothing = False Then
                            If tre1.LastNode Is Nothing Then
                                tre1.ImageIndex = 2
                                tre1.SelectedImageIndex = 2
                            End If
                        End If
                        ' The new parent now has children, so it shows image 1.
                        tre4.ImageIndex = 1
                        tre4.SelectedImageIndex = 1
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' 用于分类的树的图片选择
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand
        ' Image 1 marks an expanded node. The selected image follows only when the node's text
        ' equals SetText, the text last passed to BeforeSelect.
        e.Node.ImageIndex = 1
        If e.Node.Text = SetText Then
            e.Node.SelectedImageIndex = 1
        End If
    End Sub


    ''' <summary>
    ''' 用于分类的树的图片选择
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse
        ' Mirror of AfterExpand, with image 0 for a collapsed node.
        e.Node.ImageIndex = 0
        If e.Node.Text = SetText Then
            e.Node.SelectedImageIndex = 0
        End If
    End Sub
    Private Sub TreeView1_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect
        SetText = e.Node.Text
    End Sub


    ''' <summary>
    ''' 传进一个TreeView的引用
    ''' </summary>
    ''' <param name="TV"></param>
    ''' <remarks></remarks>
    Public Sub getTV(ByVal TV As TreeView)
        ' Must be called before any tree method is used; assigning the WithEvents field attaches
        ' the handlers to TV.
        TreeView1 = TV
    End Sub
    ''' <summary>
    ''' 设置表颜色的风格
    ''' </summary>
    ''' <param name="TS"></param>
    ''' <remarks></remarks>
    Public Sub HZTableStyle(ByVal TS As DataGridTableStyle)
        TS.HeaderBackColor = System.Drawing.Color.FromArgb(58, 135, 250)

        TS.SelectionBackColor = System.Drawing.Color.FromArgb(58, 135, 250)
        TS.AlternatingBackColor = System.Drawing.Color.FromArgb(207, 200, 251)
    End Sub


    ''' <summary>
    ''' Column styles come from rows of the edit table whose lei is '自定义表格-' followed by tabName,
    ''' ordered by zhi4. Apostrophes in tabName are doubled so the SQL literal stays intact. Each
    ''' column's header comes from zhi2, its mapping from name and its width from zhi7.
    ''' </summary>
    Public Sub DatasetTogrid(ByVal bxre As DataTable, ByVal Grid As DataGrid, ByVal tabName As String, ByVal IDcol As String)
        Dim st As New DataGridTableStyle
        HZTableStyle(st)
        Grid.TableStyles.Clear()
        Dim gr As New DataSet
        lei.GetDataSet(gr, "select * from edit where lei='自定义表格-" & Replace(tabName, "'", "''") & "' order by zhi4", "b")
        If gr.Tables("b").Rows.Count > 0 Then '启动自定义表格，为大于0
            st.MappingName = bxre.TableName
            ' IDcol is split with ZuShu and QuShu. Each key column not listed by name in the
            ' config rows (case-insensitive) is added first with width 0, so it is bound but
            ' hidden.
            If IDcol <> "" Then '如果有主键，生成主键列
                Dim siz As Integer = lei.ts.ZuShu(IDcol)
                Dim bl As Boolean
                Dim valtext As String

                For num As Integer = 1 To siz

                    bl = False
                    valtext = lei.ts.QuShu(IDcol, num)
                    For it As Integer = 0 To gr.Tables("b").Rows.Count - 1

                        If LCase(gr.Tables("b").Rows(it)("name")) = LCase(valtext) Then
                            bl = True
                        End If
                    Next
                    If bl = False Then '如果bl为False 添加主键列
                        Dim p1 As New DataGridTextBoxColumn
                        p1.HeaderText = valtext
                        p1.MappingName = valtext
                        p1.Width = 0
                        st.GridColumnStyles.Add(p1)
                    End If
                Next
            End If
        End If
        ' Without config rows the grid has no table style, and its DataSource is not set.
        If gr.Tables("b").Rows.Count > 0 Then '组织列
            For i As Integer = 0 To gr.Tables("b").Rows.Count - 1
                Dim p As New DataGridTextBoxColumn
                p.NullText = ""
                p.HeaderText = gr.Tables("b").Rows(i)("zhi2")
                p.MappingName = gr.Tables("b").Rows(i)("name")
                ' A zhi7 of 0 or a non-numeric zhi7 leaves the default column width.
                If Val(gr.Tables("b").Rows(i)("zhi7").ToString) > 0 Then
                    p.Width = gr.Tables("b").Rows(i)("zhi7")
                End If
                st.GridColumnStyles.Add(p)
            Next
            Grid.TableStyles.Add(st)
            Grid.DataSource = bxre
        End If
    End Sub

End Class
